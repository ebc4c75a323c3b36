' Holds one application-wide table of delegate slots through which UI code reaches model
' operations: reading model lists, writing them back, assigning attributes, asking which
' assignments exist, changing the view, editing, selecting, and driving result displays. Each
' Public Shared field is typed by a delegate declared at the bottom of the class, so the compiler
' checks every call's arguments against that signature. Nothing in the class assigns or invokes a
' field. Each slot stays Nothing until a matching method is stored in it, and invoking an empty
' slot throws NullReferenceException. Many delegates pass values back through ByRef parameters, so
' one call can both take input from the caller and hand results back to it.
Namespace SAP2000UI
''' <summary>
''' Every member is Shared and the class keeps no instance state, so the fields form a single
''' registry per application domain that any caller reads directly. The fields are not ReadOnly, so
''' any code can replace or clear a slot at any time, and every later caller invokes whatever was
''' stored last. A slot could also hold a combined multicast delegate; for these Function delegates,
''' invoking one returns only the result of the last method in its list.
''' </summary>
Public Class CallBackDefinitions

#Region "Get Data"
    ''' <summary>
    ''' Each list getter in this region returns a collection through two ByRef parameters, a count
    ''' and an array. The assigned method can therefore allocate or replace the caller's array and
    ''' set the count in one call. Both values are meaningful only after the call returns, and the
    ''' delegate's own Boolean result is a separate value from them.
    ''' </summary>
    Public Shared GetPointObjects As CallBackGetPointObjects
    ''' <summary>
    ''' Line objects share one getter and one record type, S_LINEOBJECTS, while the Exist region
    ''' checks frame, cable and tendon objects through separate parameterless slots.
    ''' </summary>
    Public Shared GetLineObjects As CallBackGetLineObjects
    ''' <summary>
    ''' Area objects come back as S_AREAOBJECTS records. A separate maximum point count for area
    ''' objects is read through GetMaximumNumberOfAreaObjectPoints in the Display region, not from
    ''' this call.
    ''' </summary>
    Public Shared GetAreaObjects As CallBackGetAreaObjects
    Public Shared GetSolidObjects As CallBackGetSolidObjects
    ''' <summary>
    ''' Link objects come back as S_NLLINKOBJECTS records. Existence of links is checked separately
    ''' by GetLinkObjectsExist and by GetLinkObjectsOrLinkElementsExist, which also counts elements.
    ''' </summary>
    Public Shared GetNLLinkObjects As CallBackGetNLLinkObjects

    ''' <summary>
    ''' GetMaterials and SetMaterials declare identical parameter lists, so the same count and array
    ''' variables can be read with one and passed to the other. The same pairing holds for sections,
    ''' cable props, tendon props, shell sections, solid props, NLLink props, NLLink FD props and
    ''' layout lines.
    ''' </summary>
    Public Shared GetMaterials As CallBackGetMaterials
    Public Shared GetSections As CallBackGetSections
    Public Shared GetCableProps As CallBackGetCableProps
    Public Shared GetTendonProps As CallBackGetTendonProps
    Public Shared GetShellSections As CallBackGetShellSections
    ''' <summary>
    ''' Entries are SOLIDPROPERTYARRAY values. GetInitializedSolidProp fills a single value of that
    ''' same type by reference, so a new entry has the shape of the items in this list.
    ''' </summary>
    Public Shared GetSolidProps As CallBackGetSolidProps
    Public Shared GetNLLinkProps As CallBackGetNLLinkProps
    Public Shared GetNLLinkFDProps As CallBackGetNLLinkFDProps
    ''' <summary>
    ''' Hinge properties can be read here, but no hinge setter appears in the Set region. Hinge data
    ''' otherwise moves as S_Hinge or S_FrameHingeAssign records through the default-hinge,
    ''' conversion and frame-hinge form slots.
    ''' </summary>
    Public Shared GetHingeProps As CallBackGetHingeProps

    ''' <summary>
    ''' GetConstraints and GetConstraintEs both deliver CONSTRAINTARRAY records, so one reader
    ''' handles either list. Springs (TYSpring), joint patterns (PATTERNARRAY) and load patterns
    ''' (LOADPATTERNARRAY) pair with their Es getters the same way.
    ''' </summary>
    Public Shared GetConstraints As CallBackGetConstraints
    Public Shared GetSprings As CallBackGetSprings
    ''' <summary>
    ''' Coordinate systems are passed in two forms. Many slots take a cSys or coordSystemIndex
    ''' Integer. EditPointAddGridLine, SelectByAssignmentJointSupport and
    ''' SelectLinesParallelToCoordinateAxes take a cSysName String, and SelectCoordinateRange takes
    ''' a coordSystem String. GetPresentCoordSystem reports the current one as an Integer.
    ''' </summary>
    Public Shared GetCoordSystems As CallBackGetCoordSystems
    Public Shared GetJointPatterns As CallBackGetJointPatterns
    ''' <summary>
    ''' AssignGroup takes groups as a List(Of Integer), while SelectByGroup takes a List(Of String).
    ''' Code moving from one to the other has to convert between the two forms.
    ''' </summary>
    Public Shared GetGroups As CallBackGetGroups

    ''' <summary>
    ''' The Assign and Display slots take a load pattern as a single Integer, named loadPatternIndex
    ''' or loadPattern. No slot there takes a pattern by name.
    ''' </summary>
    Public Shared GetLoadPatterns As CallBackGetLoadPatterns
    Public Shared GetLoadPatternEs As CallBackGetLoadPatternEs
    ''' <summary>
    ''' Display slots take a case or combination by name (caseComboName). GetCaseOrCombo turns such
    ''' a name into caseComboIndex and responseCaseType, which is the pair GetCaseComboCanBeAnimated
    ''' and GetCaseComboCanDisplayHingeResults expect.
    ''' </summary>
    Public Shared GetAnalysisCases As CallBackGetAnalysisCases
    Public Shared GetCombos As CallBackGetCombos
    Public Shared GetDesignRequests As CallBackGetDesignRequests
    ''' <summary>
    ''' S_BridgeLayout records in this list have the same type that GetInitializedLayoutLine,
    ''' FillLayoutLineStationsPoints, ShowLayoutLineFromGenRefLineForm and both curve validators
    ''' take by reference. One record can therefore be created, filled and checked, then returned in
    ''' the array given to SetLayoutLines.
    ''' </summary>
    Public Shared GetLayoutLines As CallBackGetLayoutLines
    ''' <summary>
    ''' A single S_BridgeMiscParameters record is passed by reference. SetBridgeMiscParameters takes
    ''' the same record the same way, so a read-modify-write round trip needs only one variable.
    ''' </summary>
    Public Shared GetBridgeMiscParameters As CallBackGetBridgeMiscParameters

    ''' <summary>
    ''' Each strain-component getter takes a load pattern and fills a ByRef list typed by the enum
    ''' of the matching Display view model. Frame, area and solid lists therefore cannot be mixed
    ''' without conversion. Because the list is ByRef, the assigned method may replace the caller's
    ''' list object rather than add to it.
    ''' </summary>
    Public Shared GetFrameStrainComponents As CallBackGetFrameStrainComponents
    Public Shared GetAreaStrainComponents As CallBackGetAreaStrainComponents
    Public Shared GetSolidStrainComponents As CallBackGetSolidStrainComponents
    ''' <summary>
    ''' Face numbers come back as plain Integers. That is the type AssignLoadsAreaSurfacePressure
    ''' and AssignLoadsSolidSurfacePressure take as face, and that the area and solid load-assign
    ''' display slots take as surfacePressureFace or face.
    ''' </summary>
    Public Shared GetAreaSurfacePressureFaces As CallBackGetAreaSurfacePressureFaces
    Public Shared GetSolidSurfacePressureFaces As CallBackGetSolidSurfacePressureFaces
    ''' <summary>
    ''' Point elements come back as TYPOINTELEMENT records, a different type from the S_POINTOBJECTS
    ''' records GetPointObjects delivers.
    ''' </summary>
    Public Shared GetPointElements As CallBackGetPointElements
    Public Shared GetConstraintEs As CallBackGetConstraintEs
    Public Shared GetSpringEs As CallBackGetSpringEs
    Public Shared GetJointPatternEs As CallBackGetJointPatternEs
#End Region

#Region "Set Data"
    ''' <summary>
    ''' Setters keep the ByRef count and array of the getters, so the assigned method may also write
    ''' back to the caller's variables. Code that reuses those variables after a set should read
    ''' them again rather than assume they still hold what was passed.
    ''' </summary>
    Public Shared SetMaterials As CallBackSetMaterials
    Public Shared SetSections As CallBackSetSections
    Public Shared SetCableProps As CallBackSetCableProps
    Public Shared SetTendonProps As CallBackSetTendonProps
    Public Shared SetShellSections As CallBackSetShellSections
    Public Shared SetSolidProps As CallBackSetSolidProps
    Public Shared SetNLLinkProps As CallBackSetNLLinkProps
    Public Shared SetNLLinkFDProps As CallBackSetNLLinkFDProps
    Public Shared SetLayoutLines As CallBackSetLayoutLines
    ''' <summary>
    ''' Takes the same record by reference that GetBridgeMiscParameters fills, so one variable
    ''' serves both the read and the write.
    ''' </summary>
    Public Shared SetBridgeMiscParameters As CallBackSetBridgeMiscParameters
#End Region

#Region "UI Constants"
    ''' <summary>
    ''' Fills one solid property record by reference. It has the element type of the arrays that
    ''' GetSolidProps and SetSolidProps exchange.
    ''' </summary>
    Public Shared GetInitializedSolidProp As CallBackGetInitializedSolidProp
    ''' <summary>
    ''' Fills an S_Hinge by reference. ShowHingeDefAssignAutoForm exchanges the same type together
    ''' with its formCancelled flag.
    ''' </summary>
    Public Shared GetDefaultHinge As CallBackGetDefaultHinge
    ''' <summary>
    ''' The field is spelled GetInitializedLayoutLIne, unlike its delegate type. Visual Basic
    ''' identifiers are case-insensitive, so references written as GetInitializedLayoutLine resolve
    ''' to this same field.
    ''' </summary>
    Public Shared GetInitializedLayoutLIne As CallBackGetInitializedLayoutLine
#End Region

#Region "OK To Delete?"
    ''' <summary>
    ''' All three deletion checks share the OKToDelete delegate type, which takes an Integer and a
    ''' ByRef message String and returns a Boolean. Because they are separate fields, each list can
    ''' hold its own method. A caller that reads the outcome also gets whatever text the method
    ''' wrote into msg.
    ''' </summary>
    Public Shared OKToDeleteMaterial As OKToDelete
    Public Shared OKToDeleteSolidProperty As OKToDelete
    Public Shared OKToDeleteLayoutLine As OKToDelete
#End Region

#Region "Assign"
    'Joint
    Public Shared AssignJointRestraints As CallBackAssignJointRestraints
    ''' <summary>
    ''' Takes one constraint index per call, so putting more than one constraint on the same joints
    ''' takes one invocation per constraint.
    ''' </summary>
    Public Shared AssignJointConstraints As CallBackAssignJointConstraints
    ''' <summary>
    ''' Stiffness values travel as a ByRef Double array together with a cSys index. The assigned
    ''' method can therefore replace the caller's array as well as change its contents.
    ''' </summary>
    Public Shared AssignJointSprings As CallBackAssignJointSprings
    ''' <summary>
    ''' The mass kind comes from AssignJointMassesViewModel.eMassType, and the values travel in a
    ''' ByRef Double array with an applyOption. That option is the same
    ''' ViewModelBaseAssign.eApplyOption used by the other additive assigns.
    ''' </summary>
    Public Shared AssignJointMasses As CallBackAssignJointMasses
    ''' <summary>
    ''' Local axes come in three shapes for joints, frames, areas, solids and links: a standard form
    ''' taking plain angles, an advanced form adding plane or axial vectors, and a reset taking no
    ''' arguments. Tendons have only standard and reset.
    ''' </summary>
    Public Shared AssignJointLocalAxesStandard As CallBackAssignJointLocalAxesStandard
    Public Shared AssignJointLocalAxesAdvanced As CallBackAssignJointLocalAxesAdvanced
    Public Shared AssignJointLocalAxesResetToDefault As CallBackAssignJointLocalAxesResetToDefault
    ''' <summary>
    ''' Takes a TYPanelZone record plus an applyOption, so the caller chooses how the record
    ''' combines with existing assignments.
    ''' </summary>
    Public Shared AssignJointPanelZones As CallBackAssignJointPanelZones
    ''' <summary>
    ''' Takes one merge number Integer for the selection.
    ''' </summary>
    Public Shared AssignJointMergeNumbers As CallBackAssignJointMergeNumbers

    'Frame
    Public Shared AssignFrameSection As CallBackAssignFrameSection
    ''' <summary>
    ''' Frame and cable property modifiers both take the TYFModifier record type, while area
    ''' stiffness modifiers take TYShModifier.
    ''' </summary>
    Public Shared AssignFramePropertyModifiers As CallBackAssignFramePropertyModifiers
    ''' <summary>
    ''' Material overwrite has the same two-Integer shape for frames, cables and areas: an option
    ''' and a material index.
    ''' </summary>
    Public Shared AssignFrameMaterialOverwrite As CallBackAssignFrameMaterialOverwrite
    Public Shared AssignFrameReleasesPartialFixity As CallBackAssignFrameReleasesPartialFixity
    ''' <summary>
    ''' The frame advanced form takes an angle, plane2 and one plane vector, as the area form does.
    ''' The link advanced form adds an axial vector to the angle. The joint and solid forms take
    ''' three rotations and two vectors.
    ''' </summary>
    Public Shared AssignFrameLocalAxesStandard As CallBackAssignFrameLocalAxesStandard
    Public Shared AssignFrameLocalAxesAdvanced As CallBackAssignFrameLocalAxesAdvanced
    Public Shared AssignFrameLocalAxesResetToDefault As CallBackAssignFrameLocalAxesResetToDefault
    ''' <summary>
    ''' Reverse connectivity takes one Integer named keepAssignsInThisOrientation. Cable reverse
    ''' connectivity and area reverse-local-3 use the same single-Integer shape.
    ''' </summary>
    Public Shared AssignFrameReverseConnectivity As CallBackAssignFrameReverseConnectivity
    ''' <summary>
    ''' Offsets take a rigidAuto flag alongside explicit lengthI and lengthJ values and a rigidZone
    ''' factor. The lengths are always passed, whatever the flag.
    ''' </summary>
    Public Shared AssignFrameEndLengthOffsets As CallBackAssignFrameEndLengthOffsets
    ''' <summary>
    ''' The six offsets are positional Doubles ordered I-end 1, 2, 3 then J-end 1, 2, 3. Swapping
    ''' any two compiles silently, so callers must keep that order.
    ''' </summary>
    Public Shared AssignFrameInsertionPoint As CallBackAssignFrameInsertionPoint
    Public Shared AssignFrameEndSkews As CallBackAssignFrameEndSkews
    ''' <summary>
    ''' Frame output stations take two flags, addAtIntersections and addAtConcentratedLoads, that
    ''' the cable output-station slot lacks.
    ''' </summary>
    Public Shared AssignFrameOutputStations As CallBackAssignFrameOutputStations
    ''' <summary>
    ''' The P-delta force is given with a cSys index, a value and a direction Integer, plus an
    ''' applyOption.
    ''' </summary>
    Public Shared AssignFramePDeltaForce As CallBackAssignFramePDeltaForce
    ''' <summary>
    ''' Each limit carries its own enable flag next to its value, so a limit value is passed even
    ''' when its flag is off. The tendon slot has the identical signature.
    ''' </summary>
    Public Shared AssignFrameTensionCompressionLimits As CallBackAssignFrameTensionCompressionLimits
    ''' <summary>
    ''' Service and ultimate resistances are switched by separate flags, each with its own tensile
    ''' and compressive values, for four Doubles in all.
    ''' </summary>
    Public Shared AssignFrameRatingResistances As CallBackAssignFrameRatingResistances
    ''' <summary>
    ''' Takes a whole S_FrameHingeAssign record plus an applyOption. That record type also flows
    ''' through the frame-hinge form slots and ConvertToUserDefinedHinge.
    ''' </summary>
    Public Shared AssignFrameHingeProperties As CallBackAssignFrameHingeProperties
    ''' <summary>
    ''' Hinge overwrites are seven positional values: five Booleans and two Doubles.
    ''' </summary>
    Public Shared AssignFrameHingeOverwrites As CallBackAssignFrameHingeOverwrites
    ''' <summary>
    ''' Frame springs take TYFSpring, while area and solid springs share the TYSSpring record type.
    ''' </summary>
    Public Shared AssignFrameSprings As CallBackAssignFrameSprings
    ''' <summary>
    ''' A single mass Double plus applyOption is the shape for frame, cable and area mass.
    ''' </summary>
    Public Shared AssignFrameMass As CallBackAssignFrameMass
    ''' <summary>
    ''' Material temperature is a temperature Double plus a joint pattern Integer, the same shape
    ''' for frames, cables, tendons, areas and solids.
    ''' </summary>
    Public Shared AssignFrameMaterialTemperature As CallBackAssignFrameMaterialTemperature
    ''' <summary>
    ''' Auto-mesh switches and limits are passed together in one call: three flags, a minimum
    ''' segment count, a maximum length and a maximum angle.
    ''' </summary>
    Public Shared AssignFrameAutomaticFrameMesh As CallBackAssignFrameAutomaticFrameMesh
    Public Shared AssignFrameLoadTransferOptions As CallBackAssignFrameLoadTransferOptions
    ''' <summary>
    ''' The source of the creep rebar ratio is an enum owned by
    ''' AssignFrameRebarRatioForCreepViewModel. The area slot uses its own view model's enum, so the
    ''' two values cannot be passed to each other's slot.
    ''' </summary>
    Public Shared AssignFrameRebarRatioForCreep As CallBackAssignFrameRebarRatioForCreep

    'Cable
    Public Shared AssignCableProperty As CallBackAssignCableProperty
    ''' <summary>
    ''' Cable modifiers use the frame modifier record type TYFModifier, so the same record layout
    ''' serves both.
    ''' </summary>
    Public Shared AssignCablePropertyModifiers As CallBackAssignCablePropertyModifiers
    Public Shared AssignCableMaterialOverwrite As CallBackAssignCableMaterialOverwrite
    Public Shared AssignCableReverseConnectivity As CallBackAssignCableReverseConnectivity
    ''' <summary>
    ''' Cable output stations take only spacing and minimum-count values, not the two extra flags
    ''' the frame version takes.
    ''' </summary>
    Public Shared AssignCableOutputStations As CallBackAssignCableOutputStations
    Public Shared AssignCableMass As CallBackAssignCableMass
    Public Shared AssignCableMaterialTemperature As CallBackAssignCableMaterialTemperature

    'Tendon
    Public Shared AssignTendonProperty As CallBackAssignTendonProperty
    ''' <summary>
    ''' Tendon local axes take a single angle. No advanced tendon slot exists.
    ''' </summary>
    Public Shared AssignTendonLocalAxesStandard As CallBackAssignTendonLocalAxesStandard
    Public Shared AssignTendonLocalAxesResetToDefault As CallBackAssignTendonLocalAxesResetToDefault
    ''' <summary>
    ''' Has the same signature as the frame tension/compression slot, so one method with that shape
    ''' can be stored in either field once it is wrapped in the right delegate type.
    ''' </summary>
    Public Shared AssignTendonTensionCompressionLimits As CallBackAssignTendonTensionCompressionLimits
    Public Shared AssignTendonMaterialTemperature As CallBackAssignTendonMaterialTemperature

    'Area
    Public Shared AssignShellSection As CallBackAssignShellSection
    ''' <summary>
    ''' Area stiffness modifiers take the TYShModifier record, distinct from the frame and cable
    ''' TYFModifier.
    ''' </summary>
    Public Shared AssignAreaStiffnessModifiers As CallBackAssignAreaStiffnessModifiers
    Public Shared AssignAreaMaterialOverwrite As CallBackAssignAreaMaterialOverwrite
    ''' <summary>
    ''' Thickness and offset overwrites travel as two parallel groups, each with a type, a pattern,
    ''' a pattern scale factor and a value array.
    ''' </summary>
    Public Shared AssignAreaThicknessOverwrites As CallBackAssignAreaThicknessOverwrites
    Public Shared AssignAreaLocalAxesStandard As CallBackAssignAreaLocalAxesStandard
    Public Shared AssignAreaLocalAxesAdvanced As CallBackAssignAreaLocalAxesAdvanced
    Public Shared AssignAreaLocalAxesResetToDefault As CallBackAssignAreaLocalAxesResetToDefault
    ''' <summary>
    ''' Takes the same single Integer named keepAssignsInThisOrientation as frame and cable reverse
    ''' connectivity.
    ''' </summary>
    Public Shared AssignAreaReverseLocal3 As CallBackAssignAreaReverseLocal3
    ''' <summary>
    ''' Area springs take a TYSSpring record plus an applyOption, the same pair the solid springs
    ''' slot takes.
    ''' </summary>
    Public Shared AssignAreaSprings As CallBackAssignAreaSprings
    Public Shared AssignAreaMass As CallBackAssignAreaMass
    Public Shared AssignAreaMaterialTemperature As CallBackAssignAreaMaterialTemperature
    ''' <summary>
    ''' Auto-mesh for areas takes seventeen positional parameters, and the edge-constraint setting
    ''' it may interact with is a separate slot.
    ''' </summary>
    Public Shared AssignAreaAutoMesh As CallBackAssignAreaAutoMesh
    ''' <summary>
    ''' Edge constraints are switched by a single Boolean, the same shape as the solid
    ''' edge-constraint slot.
    ''' </summary>
    Public Shared AssignAreaEdgeConstraints As CallBackAssignAreaEdgeConstraints
    ''' <summary>
    ''' Edge releases come as a ByRef List, so the assigned method can replace the caller's list
    ''' object, not only change its items.
    ''' </summary>
    Public Shared AssignAreaEdgeReleases As CallBackAssignAreaEdgeReleases
    Public Shared AssignAreaRebarRatioForCreep As CallBackAssignAreaRebarRatioForCreep

    'Solid
    Public Shared AssignSolidProperty As CallBackAssignSolidProperty
    ''' <summary>
    ''' Solid local axes mirror the joint forms: three rotations for the standard form, and three
    ''' rotations plus plane2 and two vectors for the advanced form.
    ''' </summary>
    Public Shared AssignSolidLocalAxesStandard As CallBackAssignSolidLocalAxesStandard
    Public Shared AssignSolidLocalAxesAdvanced As CallBackAssignSolidLocalAxesAdvanced
    Public Shared AssignSolidLocalAxesResetToDefault As CallBackAssignSolidLocalAxesResetToDefault
    Public Shared AssignSolidSprings As CallBackAssignSolidSprings
    Public Shared AssignSolidMaterialTemperature As CallBackAssignSolidMaterialTemperature
    ''' <summary>
    ''' Face switching takes three Integers: the old face, the new face and an assignment option.
    ''' </summary>
    Public Shared AssignSolidSwitchFaces As CallBackAssignSolidSwitchFaces
    ''' <summary>
    ''' The solid mesh option is an enum from AssignSolidAutoMeshViewModel. Counts and lengths are
    ''' given for three directions, unlike the two-direction area auto-mesh.
    ''' </summary>
    Public Shared AssignSolidAutoMesh As CallBackAssignSolidAutoMesh
    Public Shared AssignSolidEdgeConstraints As CallBackAssignSolidEdgeConstraints

    'NLLink
    Public Shared AssignNLLinkProperty As CallBackAssignNLLinkProperty
    ''' <summary>
    ''' The link FD property is assigned by index through its own slot, separate from the plain link
    ''' property slot.
    ''' </summary>
    Public Shared AssignNLLinkFDProperty As CallBackAssignNLLinkFDProperty
    ''' <summary>
    ''' Link modifiers take a single multiplier Double rather than a modifier record.
    ''' </summary>
    Public Shared AssignNLLinkPropertyModifiers As CallBackAssignNLLinkPropertyModifiers
    ''' <summary>
    ''' The standard link form takes one angle, while its advanced form takes both an axial and a
    ''' plane vector.
    ''' </summary>
    Public Shared AssignNLLinkLocalAxesStandard As CallBackAssignNLLinkLocalAxesStandard
    Public Shared AssignNLLinkLocalAxesAdvanced As CallBackAssignNLLinkLocalAxesAdvanced
    Public Shared AssignNLLinkLocalAxesResetToDefault As CallBackAssignNLLinkLocalAxesResetToDefault

    'Joint Loads
    Public Shared AssignLoadsJointForces As CallBackAssignLoadsJointForces
    ''' <summary>
    ''' Ground displacements are six positional Doubles, three translations followed by three
    ''' rotations, matching the force-then-moment order of joint forces.
    ''' </summary>
    Public Shared AssignLoadsJointGroundDisplacements As CallBackAssignLoadsJointGroundDisplacements

    'Frame Loads
    Public Shared AssignLoadsFrameGravity As CallBackAssignLoadsFrameGravity
    ''' <summary>
    ''' Point loads take up to four distance/load pairs plus an isRelativeDistance flag that tells
    ''' how the distances are read.
    ''' </summary>
    Public Shared AssignLoadsFramePoint As CallBackAssignLoadsFramePoint
    ''' <summary>
    ''' Distributed loads take the point-load parameters plus a loadUniform value, placed just
    ''' before applyOption.
    ''' </summary>
    Public Shared AssignLoadsFrameDistributed As CallBackAssignLoadsFrameDistributed
    ''' <summary>
    ''' Frame temperature takes an extra frameTemperatureType ahead of temperatureType, which cable,
    ''' tendon and solid temperature slots lack.
    ''' </summary>
    Public Shared AssignLoadsFrameTemperature As CallBackAssignLoadsFrameTemperature
    Public Shared AssignLoadsFrameStrain As CallBackAssignLoadsFrameStrain
    Public Shared AssignLoadsFrameDeformation As CallBackAssignLoadsFrameDeformation
    ''' <summary>
    ''' Target force loads travel as a TYTFLoad record. Cables and tendons use the same record type,
    ''' and deformation loads share TYDefLoad the same way.
    ''' </summary>
    Public Shared AssignLoadsFrameTargetForce As CallBackAssignLoadsFrameTargetForce
    ''' <summary>
    ''' Wind and wave overwrites are passed as whole records, the same S_WindOverwrite and
    ''' S_WaveOverwrite types the overwrite form slots return.
    ''' </summary>
    Public Shared AssignLoadsFrameWindOverwrites As CallBackAssignLoadsFrameWindOverwrites
    Public Shared AssignLoadsFrameWaveOverwrites As CallBackAssignLoadsFrameWaveOverwrites
    ''' <summary>
    ''' Fireproofing is passed as a TYFFireProofing record plus an applyOption.
    ''' </summary>
    Public Shared AssignLoadsFrameFireproofing As CallBackAssignLoadsFrameFireproofing

    'Cable Loads
    Public Shared AssignLoadsCableGravity As CallBackAssignLoadsCableGravity
    ''' <summary>
    ''' Cable distributed loads have exactly the frame distributed signature, including the four
    ''' distance/load pairs and loadUniform.
    ''' </summary>
    Public Shared AssignLoadsCableDistributed As CallBackAssignLoadsCableDistributed
    Public Shared AssignLoadsCableTemperature As CallBackAssignLoadsCableTemperature
    Public Shared AssignLoadsCableStrain As CallBackAssignLoadsCableStrain
    Public Shared AssignLoadsCableDeformation As CallBackAssignLoadsCableDeformation
    ''' <summary>
    ''' Cable target forces use the same TYTFLoad record as frames and tendons.
    ''' </summary>
    Public Shared AssignLoadsCableTargetForce As CallBackAssignLoadsCableTargetForce

    'Tendon Loads
    Public Shared AssignLoadsTendonGravity As CallBackAssignLoadsTendonGravity
    ''' <summary>
    ''' Tendon stress takes force and stress side by side, selected by loadType, plus friction
    ''' coefficients and five separate loss values.
    ''' </summary>
    Public Shared AssignLoadsTendonStress As CallBackAssignLoadsTendonStress
    Public Shared AssignLoadsTendonTemperature As CallBackAssignLoadsTendonTemperature
    Public Shared AssignLoadsTendonStrain As CallBackAssignLoadsTendonStrain
    Public Shared AssignLoadsTendonDeformation As CallBackAssignLoadsTendonDeformation
    Public Shared AssignLoadsTendonTargetForce As CallBackAssignLoadsTendonTargetForce

    'Area Loads
    Public Shared AssignLoadsAreaGravity As CallBackAssignLoadsAreaGravity
    ''' <summary>
    ''' Area uniform loads take a load pattern, a coordinate system, a direction and one value.
    ''' </summary>
    Public Shared AssignLoadsAreaUniform As CallBackAssignLoadsAreaUniform
    ''' <summary>
    ''' Uniform-to-frames loads add a loadDistribution Integer that the plain uniform slot lacks.
    ''' </summary>
    Public Shared AssignLoadsAreaUniformToFrames As CallBackAssignLoadsAreaUniformToFrames
    ''' <summary>
    ''' Surface pressure names a face Integer, the kind of value GetAreaSurfacePressureFaces
    ''' reports.
    ''' </summary>
    Public Shared AssignLoadsAreaSurfacePressure As CallBackAssignLoadsAreaSurfacePressure
    ''' <summary>
    ''' Pore pressure has no face argument, unlike surface pressure, but otherwise matches its
    ''' shape.
    ''' </summary>
    Public Shared AssignLoadsAreaPorePressure As CallBackAssignLoadsAreaPorePressure
    Public Shared AssignLoadsAreaTemperature As CallBackAssignLoadsAreaTemperature
    Public Shared AssignLoadsAreaStrain As CallBackAssignLoadsAreaStrain
    ''' <summary>
    ''' Rotation loading takes only an angular velocity besides the pattern and applyOption.
    ''' </summary>
    Public Shared AssignLoadsAreaRotate As CallBackAssignLoadsAreaRotate
    ''' <summary>
    ''' Wind coefficients take a pressure option, a distribution option and one coefficient.
    ''' </summary>
    Public Shared AssignLoadsAreaWindCoefficients As CallBackAssignLoadsAreaWindCoefficients

    'Solid Loads
    Public Shared AssignLoadsSolidGravity As CallBackAssignLoadsSolidGravity
    ''' <summary>
    ''' Solid surface pressure has the same parameter list as the area version.
    ''' </summary>
    Public Shared AssignLoadsSolidSurfacePressure As CallBackAssignLoadsSolidSurfacePressure
    Public Shared AssignLoadsSolidPorePressure As CallBackAssignLoadsSolidPorePressure
    Public Shared AssignLoadsSolidTemperature As CallBackAssignLoadsSolidTemperature
    ''' <summary>
    ''' Solid strain has the same parameter list as the frame, cable, tendon and area strain slots.
    ''' </summary>
    Public Shared AssignLoadsSolidStrain As CallBackAssignLoadsSolidStrain

    'Link Loads
    Public Shared AssignLoadsLinkGravity As CallBackAssignLoadsLinkGravity

    'Joint Pattern
    Public Shared AssignJointPattern As CallBackAssignJointPattern

    'Group
    Public Shared AssignGroup As CallBackAssignGroup
#End Region

#Region "Convert"
    ''' <summary>
    ''' The conversion slot takes the hinge assignment by reference and reports through a ByRef
    ''' conversionSuccessful flag. That flag is separate from the delegate's own Boolean result, so
    ''' callers must read both.
    ''' </summary>
    Public Shared ConvertToUserDefinedHinge As CallBackConvertToUserDefinedHinge
#End Region

#Region "Exist?"
    'Joint
    Public Shared GetPointObjectsExist As CallBackGetPointObjectsExist

    'Frame
    Public Shared GetFrameObjectsExist As CallBackGetFrameObjectsExist

    'Cable
    Public Shared GetCableObjectsExist As CallBackGetCableObjectsExist

    'Tendon
    Public Shared GetTendonObjectsExist As CallBackGetTendonObjectsExist
    ''' <summary>
    ''' Checks in this region take no arguments and answer through their Boolean result, unlike the
    ''' load-assign checks further down, which report through ByRef flags. Tendons modeled as
    ''' elements have a check of their own, separate from the plain tendon object check.
    ''' </summary>
    Public Shared GetTendonObjectsModeledAsElementsExist As CallBackGetTendonObjectsModeledAsElementsExist

    'Area
    Public Shared GetAreaObjectsExist As CallBackGetAreaObjectsExist

    'Solid
    Public Shared GetSolidObjectsExist As CallBackGetSolidObjectsExist

    'Link
    Public Shared GetLinkObjectsExist As CallBackGetLinkObjectsExist
    ''' <summary>
    ''' A separate slot covers links present as objects or as elements, next to the object-only
    ''' check.
    ''' </summary>
    Public Shared GetLinkObjectsOrLinkElementsExist As CallBackGetLinkObjectsOrLinkElementsExist

    'Joint Assigns
    Public Shared GetJointRestraintAssignsExist As CallBackGetJointRestraintAssignsExist
    ''' <summary>
    ''' Each joint assignment kind has its own parameterless check, so a caller tests them one at a
    ''' time.
    ''' </summary>
    Public Shared GetJointConstraintAssignsExist As CallBackGetJointConstraintAssignsExist
    Public Shared GetJointSpringAssignsExist As CallBackGetJointSpringAssignsExist
    Public Shared GetJointMassAssignsExist As CallBackGetJointMassAssignsExist
    Public Shared GetJointPanelZoneAssignsExist As CallBackGetJointPanelZoneAssignsExist
    Public Shared GetJointPatternAssignsExist As CallBackGetJointPatternAssignsExist
    ''' <summary>
    ''' The VehRespComp check exists for joints, frames, cables, tendons, areas, solids and links,
    ''' each in its own slot.
    ''' </summary>
    Public Shared GetJointVehRespCompAssignsExist As CallBackGetJointVehRespCompAssignsExist

    'Frame Assigns
    Public Shared GetFramePropertyModifierAssignsExist As CallBackGetFramePropertyModifierAssignsExist
    ''' <summary>
    ''' GetFramePropertyFModifierEAssignsExist is a slot separate from the property modifier check,
    ''' with its own delegate type.
    ''' </summary>
    Public Shared GetFramePropertyFModifierEAssignsExist As CallBackGetFramePropertyFModifierEAssignsExist
    Public Shared GetFrameMaterialOverwriteAssignsExist As CallBackGetFrameMaterialOverwriteAssignsExist
    Public Shared GetFrameReleasesPartialFixityAssignsExist As CallBackGetFrameReleasesPartialFixityAssignsExist
    Public Shared GetFramePDeltaForceAssignsExist As CallBackGetFramePDeltaForceAssignsExist
    ''' <summary>
    ''' Frame and tendon tension/compression limit checks are separate slots, even though their
    ''' assign slots share one signature.
    ''' </summary>
    Public Shared GetFrameTensionCompressionLimitAssignsExist As CallBackGetFrameTensionCompressionLimitAssignsExist
    Public Shared GetFrameHingeAssignsExist As CallBackGetFrameHingeAssignsExist
    Public Shared GetFrameLineSpringAssignsExist As CallBackGetFrameLineSpringAssignsExist
    Public Shared GetFrameLineMassAssignsExist As CallBackGetFrameLineMassAssignsExist
    Public Shared GetFrameMaterialTemperatureAssignsExist As CallBackGetFrameMaterialTemperatureAssignsExist
    Public Shared GetFrameVehRespCompAssignsExist As CallBackGetFrameVehRespCompAssignsExist
    Public Shared GetFrameFireproofingAssignsExist As CallBackGetFrameFireproofingAssignsExist
    Public Shared GetFrameRebarRatioForCreepAssignsExist As CallBackGetFrameRebarRatioForCreepAssignsExist

    'Cable Assigns
    Public Shared GetCablePropertyModifierAssignsExist As CallBackGetCablePropertyModifierAssignsExist
    ''' <summary>
    ''' Cable checks cover modifiers, material overwrite, line mass, material temperature and
    ''' VehRespComp, each through its own slot.
    ''' </summary>
    Public Shared GetCableMaterialOverwriteAssignsExist As CallBackGetCableMaterialOverwriteAssignsExist
    Public Shared GetCableLineMassAssignsExist As CallBackGetCableLineMassAssignsExist
    Public Shared GetCableMaterialTemperatureAssignsExist As CallBackGetCableMaterialTemperatureAssignsExist
    Public Shared GetCableVehRespCompAssignsExist As CallBackGetCableVehRespCompAssignsExist

    'Tendon Assigns
    Public Shared GetTendonTensionCompressionLimitAssignsExist As CallBackGetTendonTensionCompressionLimitAssignsExist
    ''' <summary>
    ''' Tendon checks cover limits, material temperature and VehRespComp only.
    ''' </summary>
    Public Shared GetTendonMaterialTemperatureAssignsExist As CallBackGetTendonMaterialTemperatureAssignsExist
    Public Shared GetTendonVehRespCompAssignsExist As CallBackGetTendonVehRespCompAssignsExist

    'Area Assigns
    Public Shared GetAreaStiffnessModifierAssignsExist As CallBackGetAreaStiffnessModifierAssignsExist
    ''' <summary>
    ''' Area checks include thickness and joint-offset overwrite slots with no frame counterpart.
    ''' </summary>
    Public Shared GetAreaMaterialOverwriteAssignsExist As CallBackGetAreaMaterialOverwriteAssignsExist
    Public Shared GetAreaSpringAssignsExist As CallBackGetAreaSpringAssignsExist
    Public Shared GetAreaMassAssignsExist As CallBackGetAreaMassAssignsExist
    Public Shared GetAreaMaterialTemperatureAssignsExist As CallBackGetAreaMaterialTemperatureAssignsExist
    Public Shared GetAreaAutomaticAreaEdgeConstraintAssignsExist As CallBackGetAreaAutomaticAreaEdgeConstraintAssignsExist
    Public Shared GetAreaEdgeReleaseAssignsExist As CallBackGetAreaEdgeReleaseAssignsExist
    Public Shared GetAreaThicknessOverwriteAssignsExist As CallBackGetAreaThicknessOverwriteAssignsExist
    Public Shared GetAreaJointOffsetOverwriteAssignsExist As CallBackGetAreaJointOffsetOverwriteAssignsExist
    Public Shared GetAreaVehRespCompAssignsExist As CallBackGetAreaVehRespCompAssignsExist
    Public Shared GetAreaRebarRatioForCreepAssignsExist As CallBackGetAreaRebarRatioForCreepAssignsExist

    'Solid Assigns
    Public Shared GetSolidSurfaceSpringAssignsExist As CallBackGetSolidSurfaceSpringAssignsExist
    ''' <summary>
    ''' Solid checks cover surface springs, material temperature, automatic edge constraints and
    ''' VehRespComp.
    ''' </summary>
    Public Shared GetSolidMaterialTemperatureAssignsExist As CallBackGetSolidMaterialTemperatureAssignsExist
    Public Shared GetSolidAutomaticEdgeConstraintAssignsExist As CallBackGetSolidAutomaticEdgeConstraintAssignsExist
    Public Shared GetSolidVehRespCompAssignsExist As CallBackGetSolidVehRespCompAssignsExist

    'Link Assigns
    Public Shared GetLinkLinearPropertyAssignsExist As CallBackGetLinkLinearPropertyAssignsExist
    ''' <summary>
    ''' Link property checks are split by property kind, one slot each, including a None kind and
    ''' single-joint and two-joint kinds.
    ''' </summary>
    Public Shared GetLinkMultilinearElasticPropertyAssignsExist As CallBackGetLinkMultilinearElasticPropertyAssignsExist
    Public Shared GetLinkMultilinearPlasticPropertyAssignsExist As CallBackGetLinkMultilinearPlasticPropertyAssignsExist
    Public Shared GetLinkDamperExponentialPropertyAssignsExist As CallBackGetLinkDamperExponentialPropertyAssignsExist
    Public Shared GetLinkDamperBilinearPropertyAssignsExist As CallBackGetLinkDamperBilinearPropertyAssignsExist
    Public Shared GetLinkDamperFrictionSpringPropertyAssignsExist As CallBackGetLinkDamperFrictionSpringPropertyAssignsExist
    Public Shared GetLinkGapPropertyAssignsExist As CallBackGetLinkGapPropertyAssignsExist
    Public Shared GetLinkHookPropertyAssignsExist As CallBackGetLinkHookPropertyAssignsExist
    Public Shared GetLinkPlasticWenPropertyAssignsExist As CallBackGetLinkPlasticWenPropertyAssignsExist
    Public Shared GetLinkRubberIsolatorPropertyAssignsExist As CallBackGetLinkRubberIsolatorPropertyAssignsExist
    Public Shared GetLinkFrictionIsolatorPropertyAssignsExist As CallBackGetLinkFrictionIsolatorPropertyAssignsExist
    Public Shared GetLinkTCFrictionIsolatorPropertyAssignsExist As CallBackGetLinkTCFrictionIsolatorPropertyAssignsExist
    Public Shared GetLinkTriplePendulumIsolatorPropertyAssignsExist As CallBackGetLinkTriplePendulumIsolatorPropertyAssignsExist
    Public Shared GetLinkHighDampingRubberIsolatorPropertyAssignsExist As CallBackGetLinkHighDampingRubberIsolatorPropertyAssignsExist
    Public Shared GetLinkNonePropertyAssignsExist As CallBackGetLinkNonePropertyAssignsExist
    Public Shared GetLinkSingleJointPropertyAssignsExist As CallBackGetLinkSingleJointPropertyAssignsExist
    Public Shared GetLinkTwoJointPropertyAssignsExist As CallBackGetLinkTwoJointPropertyAssignsExist
    Public Shared GetLinkVehRespCompAssignsExist As CallBackGetLinkVehRespCompAssignsExist

    'Joint Load Assigns
    Public Shared GetJointLoadAssignsExist As CallBackGetJointLoadAssignsExist
    ''' <summary>
    ''' Object-level and element-level joint load checks share the same parameter list: a load
    ''' pattern plus force and displacement flags returned by reference.
    ''' </summary>
    Public Shared GetJointElementLoadAssignsExist As CallBackGetJointElementLoadAssignsExist

    'AutoQuake or Wind Load
    Public Shared GetIsAutoQuakeOrWindLoad As CallBackGetIsAutoQuakeOrWindLoad

    'Frame Load Assigns
    Public Shared GetFrameLoadAssignsExist As CallBackGetFrameLoadAssignsExist
    ''' <summary>
    ''' The element-level frame check lacks the spanWaveLoad and openStructureWind flags of the
    ''' object-level check. A caller switching between the two must drop or add those two arguments.
    ''' </summary>
    Public Shared GetFrameElementLoadAssignsExist As CallBackGetFrameElementLoadAssignsExist

    'Cable Load Assigns
    Public Shared GetCableLoadAssignsExist As CallBackGetCableLoadAssignsExist
    ''' <summary>
    ''' Cable object and element load checks have identical parameter lists, so one set of flag
    ''' variables serves either.
    ''' </summary>
    Public Shared GetCableElementLoadAssignsExist As CallBackGetCableElementLoadAssignsExist

    'Tendon Load Assigns
    Public Shared GetTendonLoadAssignsExist As CallBackGetTendonLoadAssignsExist
    ''' <summary>
    ''' The element-level tendon check lacks the leading tendonLoad flag of the object check.
    ''' Post-tensioning loads on tendons modeled as elements are checked through the separate PT
    ''' slot.
    ''' </summary>
    Public Shared GetTendonElementLoadAssignsExist As CallBackGetTendonElementLoadAssignsExist
    ''' <summary>
    ''' Reports through a single ByRef loadExists flag for one load pattern.
    ''' </summary>
    Public Shared GetPTLoadAssignsToTendonModeledAsElementsExist As CallBackGetPTLoadAssignsToTendonModeledAsElementsExist

    'Area Load Assigns
    Public Shared GetAreaLoadAssignsExist As CallBackGetAreaLoadAssignsExist
    ''' <summary>
    ''' The element-level area check lacks the uniformToFrame and windPressure flags of the
    ''' object-level check.
    ''' </summary>
    Public Shared GetAreaElementLoadAssignsExist As CallBackGetAreaElementLoadAssignsExist

    'Solid Load Assigns
    Public Shared GetSolidLoadAssignsExist As CallBackGetSolidLoadAssignsExist
    ''' <summary>
    ''' Solid object and element checks share one parameter list.
    ''' </summary>
    Public Shared GetSolidElementLoadAssignsExist As CallBackGetSolidElementLoadAssignsExist

    'Link Load Assigns
    Public Shared GetLinkLoadAssignsExist As CallBackGetLinkLoadAssignsExist
    ''' <summary>
    ''' Link object and element checks share one parameter list of gravity, deformation and
    ''' target-force flags.
    ''' </summary>
    Public Shared GetLinkElementLoadAssignsExist As CallBackGetLinkElementLoadAssignsExist
#End Region

#Region "View"
    ''' <summary>
    ''' The getter returns display options through 41 ByRef parameters. The setter takes the same 41
    ''' by value plus applyToAllWindows, so a read-then-write round trip has to supply that last
    ''' flag itself.
    ''' </summary>
    Public Shared GetViewMenuDisplayOptionsFromCurrentWindow As CallBackGetViewMenuDisplayOptionsFromCurrentWindow
    Public Shared SetViewMenuDisplayOptions As CallBackSetViewMenuDisplayOptions

    ''' <summary>
    ''' The window limits getter reports six extents plus the ignore flag and plane. SetLimits takes
    ''' the same eight values plus applyToAllWindows.
    ''' </summary>
    Public Shared GetCurrentWindowLimitsSettings As CallBackGetCurrentWindowLimitsSettings
    ''' <summary>
    ''' Returns only the six extents, without the ignore flag or plane the window getter reports.
    ''' </summary>
    Public Shared GetStructureLimits As CallBackGetStructureLimits   'x, ignore current window settings
    ''' <summary>
    ''' Reports three flags by reference, one per axis.
    ''' </summary>
    Public Shared GetLimitsXAllYAllZAll As CallBackGetLimitsXAllYAllZAll  'Style Limits Set
    Public Shared SetLimits As CallBackSetLimits  'Style Limits Set

    ''' <summary>
    ''' Reports the same three angles that Set3DView and InitializeSet3DViewDrawing take, so they
    ''' can be read, changed and passed back.
    ''' </summary>
    Public Shared GetCurrentWindow3DViewSettings As CallBackGetCurrentWindow3DViewSettings
    Public Shared Set3DView As CallBackSet3DView   'Style 3-D View
    ''' <summary>
    ''' Takes the three view angles by value and returns scale bounds and several arrays by
    ''' reference. All outputs are valid only after the call.
    ''' </summary>
    Public Shared InitializeSet3DViewDrawing As CallBackInitializeSet3DViewDrawing

    ''' <summary>
    ''' Reports the present coordinate system as an Integer through a ByRef parameter.
    ''' </summary>
    Public Shared GetPresentCoordSystem As CallBackGetPresentCoordSystem
    Public Shared Set2DView As CallBackSet2DView   'Style 2-D View
    ''' <summary>
    ''' Mirrors Set2DView: the plane, coordinate and viewFront flag come back by reference.
    ''' </summary>
    Public Shared GetCurrentWindow2DViewSettings As CallBackGetCurrentWindow2DViewSettings

#End Region

#Region "Edit"
    ''' <summary>
    ''' Moves the selection by three deltas. A zero delta on an axis leaves the arguments for that
    ''' axis with nothing to add.
    ''' </summary>
    Public Shared EditMoveSelectedObjects As CallBackEditMoveSelectedObjects

    ''' <summary>
    ''' Names the coordinate system by String rather than by index, unlike most slots.
    ''' </summary>
    Public Shared EditPointAddGridLine As CallBackEditPointAddGridLine
    ''' <summary>
    ''' Merging takes a single tolerance Double.
    ''' </summary>
    Public Shared EditPointMerge As CallBackEditPointMerge
    Public Shared EditPointAlign As CallBackEditPointAlign

    ''' <summary>
    ''' Frame division packs several modes into one call. divideOption chooses among them, and the
    ''' arguments for other modes are still passed.
    ''' </summary>
    Public Shared EditFrameDivide As CallBackEditFrameDivide
    Public Shared EditFrameTrimExtend As CallBackEditFrameTrimExtend

    ''' <summary>
    ''' Area division takes nearly the same parameter family as the area auto-mesh slot, but as a
    ''' direct edit with no meshing group or submesh values.
    ''' </summary>
    Public Shared EditAreaDivide As CallBackEditAreaDivide
    Public Shared EditAreaExpandShrink As CallBackEditAreaExpandShrink
    ''' <summary>
    ''' Reports through two ByRef flags whether area edges and points are selected. These are the
    ''' facts a caller can check before calling EditAreaExpandShrink.
    ''' </summary>
    Public Shared CheckSelectedEdgesAndPointsForAreaExpandShrink As CallBackCheckSelectedEdgesAndPointsForAreaExpandShrink

    ''' <summary>
    ''' Solid division takes three Integer counts.
    ''' </summary>
    Public Shared EditSolidDivide As CallBackEditSolidDivide
    ''' <summary>
    ''' Merging duplicates takes six merge flags and one Integer option for other assignments.
    ''' </summary>
    Public Shared EditMergeDuplicates As CallBackEditMergeDuplicates
#End Region

    ''' <summary>
    ''' The program name comes back through a ByRef String, separate from the Boolean result.
    ''' </summary>
    Public Shared GetProgramName As CallBackGetProgramName
    ''' <summary>
    ''' Returns an Integer directly rather than through ByRef.
    ''' </summary>
    Public Shared GetIndex As CallBackGetIndex
    ''' <summary>
    ''' Formats a Double as a String and returns the text directly.
    ''' </summary>
    Public Shared FloatTxt As CallBackFloatTxt
    ''' <summary>
    ''' Takes a text and a node String and returns a String.
    ''' </summary>
    Public Shared GetTranslation As CallBackGetTranslation
    ''' <summary>
    ''' Turns a case or combination name into caseComboIndex and responseCaseType, which later calls
    ''' take instead of the name.
    ''' </summary>
    Public Shared GetCaseOrCombo As CallBackGetCaseOrCombo
    ''' <summary>
    ''' The two conversions run in opposite directions between caseX and caseStep for the same
    ''' caseType and caseIndex. GetStepLabel instead identifies the case by name.
    ''' </summary>
    Public Shared ConvertCaseXToStepNumber As CallBackConvertCaseXToStepNumber
    Public Shared ConvertCaseStepNumberToX As CallBackConvertCaseStepNumberToX
    Public Shared GetStepLabel As CallBackGetStepLabel
    ''' <summary>
    ''' FrameHingeAssignmentForForm returns an existence flag and an S_FrameHingeAssign record. The
    ''' two FromFormForClean slots pass that record type by reference, and CleanHingePropertiesNow
    ''' takes no arguments.
    ''' </summary>
    Public Shared FrameHingeAssignmentForForm As CallBackFrameHingeAssignmentForForm
    Public Shared SetFrameHingeAssignFromFormForClean As CallBackSetFrameHingeAssignFromFormForClean
    Public Shared GetFrameHingeAssignFromFormForClean As CallBackGetFrameHingeAssignFromFormForClean
    Public Shared CleanHingePropertiesNow As CallBackCleanHingePropertiesNow

    ''' <summary>
    ''' The wind and wave form slots follow the hinge pattern: an existence flag plus a record of
    ''' the type the matching overwrite assign slot takes.
    ''' </summary>
    Public Shared FrameWindOverwriteAssignmentForForm As CallBackFrameWindOverwriteAssignmentForForm
    Public Shared FrameWaveOverwriteAssignmentForForm As CallBackFrameWaveOverwriteAssignmentForForm

    ''' <summary>
    ''' Each ShowDefine slot takes no arguments and returns only a Boolean, so any change made
    ''' through a form is visible only by reading the data again through the Get slots.
    ''' </summary>
    Public Shared ShowDefineLoadPatternsForm As CallBackShowDefineLoadPatternsForm
    Public Shared ShowDefineMaterialsForm As CallBackShowDefineMaterialsForm
    Public Shared ShowDefineJointConstraintsForm As CallBackShowDefineJointConstraintsForm
    Public Shared ShowDefineSectionsForm As CallBackShowDefineSectionsForm
    Public Shared ShowDefineCablePropsForm As CallBackShowDefineCablePropsForm
    Public Shared ShowDefineTendonPropsForm As CallBackShowDefineTendonPropsForm
    Public Shared ShowDefineShellSectionsForm As CallBackShowDefineShellSectionsForm
    Public Shared ShowDefineSolidPropertiesForm As CallBackShowDefineSolidPropertiesForm
    Public Shared ShowDefineNLLinkPropsForm As CallBackShowDefineNLLinkPropsForm
    Public Shared ShowDefineTendonLoadsForm As CallBackShowDefineTendonLoadsForm
    Public Shared ShowDefineNLLinkFDPropsForm As CallBackShowDefineNLLinkFDPropsForm
    Public Shared ShowDefineJointPatternsForm As CallBackShowDefineJointPatternsForm
    Public Shared ShowDefineGroupsForm As CallBackShowDefineGroupsForm
    ''' <summary>
    ''' Exchanges an S_Hinge by reference together with a ByRef formCancelled flag, so callers can
    ''' tell a cancelled form from a completed one.
    ''' </summary>
    Public Shared ShowHingeDefAssignAutoForm As CallBackShowHingeDefAssignAutoForm
    ''' <summary>
    ''' These lookups each take an Integer code and return a display String directly.
    ''' </summary>
    Public Shared GetAutoHingeTypeString As CallBackGetAutoHingeTypeString
    Public Shared GetAutoHingeASCE4113TableString As CallBackGetAutoHingeASCE4113TableString
    Public Shared GetAutoHingeASCE4117TableString As CallBackGetAutoHingeASCE4117TableString
    Public Shared GetHingeTypeString As CallBackGetHingeTypeString
    ''' <summary>
    ''' The hinge count comes back through a ByRef Integer.
    ''' </summary>
    Public Shared GetNumberHingesOnAllSelectedFrameObjects As CallBackGetNumberHingesOnAllSelectedFrameObjects
    ''' <summary>
    ''' Takes a TYPTLoad record by value, unlike most record-carrying slots here.
    ''' </summary>
    Public Shared ShowTendonResponseForm As CallBackShowTendonResponseForm
    ''' <summary>
    ''' Takes a load pattern and reports the number of crest positions by reference.
    ''' </summary>
    Public Shared GetWaveLoadNumberOfCrestPositions As CallBackGetWaveLoadNumberOfCrestPositions

    ''' <summary>
    ''' Layout-line slots pass S_BridgeLayout records by reference. Filling stations and validating
    ''' curves can therefore change the caller's record in place.
    ''' </summary>
    Public Shared ShowLayoutLineFromGenRefLineForm As CallBackShowLayoutLineFromGenRefLineForm
    ''' <summary>
    ''' Takes no arguments and answers through its Boolean result.
    ''' </summary>
    Public Shared GenRefLineExistsForLayoutLine As CallBackGenRefLineExistsForLayoutLine
    Public Shared FillLayoutLineStationsPoints As CallBackFillLayoutLineStationsPoints
    Public Shared ValidHorizontalCurve As CallBackValidHorizontalCurve
    Public Shared ValidVerticalCurve As CallBackValidVerticalCurve

    ''' <summary>
    ''' Takes a System.Windows.Forms.Cursor value to set the pointer.
    ''' </summary>
    Public Shared SetTheScreenMousePointer As CallBackSetTheScreenMousePointer
    ''' <summary>
    ''' Returns an array of S_ShellEdgeRelease records plus a found flag, both by reference.
    ''' </summary>
    Public Shared GetEdgeReleaseOnSelectedAreaObject As CallBackGetEdgeReleaseOnSelectedAreaObject
    ''' <summary>
    ''' Passes a ViewModelBase by reference with a picking action String, so the assigned method can
    ''' replace the caller's view model reference.
    ''' </summary>
    Public Shared StartPickingPoints As CallBackStartPickingPoints


#Region "Select"
    ''' <summary>
    ''' Each select-by-property field is named without the Section suffix that its delegate type
    ''' carries. The eight delegate types share one shape, a name list plus isDeselect. Delegate
    ''' types with identical signatures still cannot be assigned to one another directly, so each
    ''' field needs an instance of its own type.
    ''' </summary>
    Public Shared SelectByPropertyMaterial As CallBackSelectByPropertyMaterialSection
    Public Shared SelectByPropertyFrame As CallBackSelectByPropertyFrameSection
    Public Shared SelectByPropertyCable As CallBackSelectByPropertyCableSection
    Public Shared SelectByPropertyTendon As CallBackSelectByPropertyTendonSection
    Public Shared SelectByPropertyArea As CallBackSelectByPropertyAreaSection
    Public Shared SelectByPropertySolid As CallBackSelectByPropertySolidSection
    Public Shared SelectByPropertyLink As CallBackSelectByPropertyLinkSection
    Public Shared SelectByPropertyFDLink As CallBackSelectByPropertyFDLinkSection
    ''' <summary>
    ''' Joint support selection combines six restraint flags, six include flags and isDeselect.
    ''' </summary>
    Public Shared SelectByAssignmentJointSupport As CallBackSelectByAssignmentJointSupport
    Public Shared SelectByAssignmentJointConstraint As CallBackSelectByAssignmentJointConstraint
    ''' <summary>
    ''' Line selection by axis takes three option Integers, six axis and plane flags, and two name
    ''' lists.
    ''' </summary>
    Public Shared SelectLinesParallelToCoordinateAxes As CallBackSelectLinesParallelToCoordinateAxes
    Public Shared SelectByGroup As CallBackSelectByGroup
    ''' <summary>
    ''' Label selection carries a single label, a start/end/increment range and a name list
    ''' together, with selectType deciding which of them applies.
    ''' </summary>
    Public Shared SelectByLabels As CallBackSelectByLabels
    ''' <summary>
    ''' Range selection passes its comparison operators as Strings, two per axis.
    ''' </summary>
    Public Shared SelectCoordinateRange As CallBackSelectCoordinateRange
#End Region

#Region "Display"
    ''' <summary>
    ''' Every case-based Display slot starts with the same five parameters: name, phase flag, phase
    ''' angle, multivalue type and step number.
    ''' </summary>
    Public Shared DisplayDeformedShape As CallBackDisplayDeformedShape
    Public Shared DisplayJointReactions As CallBackDisplayJointReactions
    Public Shared DisplaySoilPressure As CallBackDisplaySoilPressure
    Public Shared DisplayFrameForces As CallBackDisplayFrameForces
    Public Shared DisplayShellStresses As CallBackDisplayShellStresses
    Public Shared DisplayConcreteShellDesignResults As CallBackDisplayConcreteShellDesignResults
    Public Shared DisplayPlaneStresses As CallBackDisplayPlaneStresses
    Public Shared DisplayAsolidStresses As CallBackDisplayAsolidStresses
    Public Shared DisplaySolidStresses As CallBackDisplaySolidStresses
    Public Shared DisplayLinkForces As CallBackDisplayLinkForces
    Public Shared DisplayVirtualWork As CallBackDisplayVirtualWork
    Public Shared DisplayMemberRating As CallBackDisplayMemberRating

    ''' <summary>
    ''' Each IsCurrentDisplay slot takes no arguments and answers through its Boolean result.
    ''' </summary>
    Public Shared IsCurrentDisplayDeformedShape As CallBackIsCurrentDisplayDeformedShape
    Public Shared IsCurrentDisplayJointReactions As CallBackIsCurrentDisplayJointReactions
    Public Shared IsCurrentDisplaySoilPressure As CallBackIsCurrentDisplaySoilPressure
    Public Shared IsCurrentDisplayFrameForces As CallBackIsCurrentDisplayFrameForces
    Public Shared IsCurrentDisplayShellStresses As CallBackIsCurrentDisplayShellStresses
    Public Shared IsCurrentDisplayConcreteShellDesignResults As CallBackIsCurrentDisplayConcreteShellDesignResults
    Public Shared IsCurrentDisplayPlaneStresses As CallBackIsCurrentDisplayPlaneStresses
    Public Shared IsCurrentDisplayAsolidStresses As CallBackIsCurrentDisplayAsolidStresses
    Public Shared IsCurrentDisplaySolidStresses As CallBackIsCurrentDisplaySolidStresses
    Public Shared IsCurrentDisplayLinkForces As CallBackIsCurrentDisplayLinkForces
    Public Shared IsCurrentDisplayVirtualWork As CallBackIsCurrentDisplayVirtualWork
    Public Shared IsCurrentDisplayMemberRating As CallBackIsCurrentDisplayMemberRating

    ''' <summary>
    ''' Each GetCurrentDisplay slot returns by reference the same values its Display slot takes, so
    ''' a display can be read back and reissued. Only deformed shape differs: its getter has no
    ''' timeHistoryDisplayType.
    ''' </summary>
    Public Shared GetCurrentDisplayDeformedShape As CallBackGetCurrentDisplayDeformedShape
    ''' <summary>
    ''' Reports only the deformed-shape scale factor, without the rest of that display's settings.
    ''' </summary>
    Public Shared GetCurrentDisplayDeformedShapeScaleFactor As CallBackGetCurrentDisplayDeformedShapeScaleFactor
    Public Shared GetCurrentDisplayJointReactions As CallBackGetCurrentDisplayJointReactions
    Public Shared GetCurrentDisplaySoilPressure As CallBackGetCurrentDisplaySoilPressure
    Public Shared GetCurrentDisplayFrameForces As CallBackGetCurrentDisplayFrameForces
    Public Shared GetCurrentDisplayShellStresses As CallBackGetCurrentDisplayShellStresses
    Public Shared GetCurrentDisplayConcreteShellDesignResults As CallBackGetCurrentDisplayConcreteShellDesignResults
    Public Shared GetCurrentDisplayPlaneStresses As CallBackGetCurrentDisplayPlaneStresses
    Public Shared GetCurrentDisplayAsolidStresses As CallBackGetCurrentDisplayAsolidStresses
    Public Shared GetCurrentDisplaySolidStresses As CallBackGetCurrentDisplaySolidStresses
    Public Shared GetCurrentDisplayLinkForces As CallBackGetCurrentDisplayLinkForces
    Public Shared GetCurrentDisplayVirtualWork As CallBackGetCurrentDisplayVirtualWork
    Public Shared GetCurrentDisplayMemberRating As CallBackGetCurrentDisplayMemberRating

    ''' <summary>
    ''' Object-level misc-assign display slots take one assignment-type enum from their own view
    ''' model. Only the joint variants also take a name String and a cSys.
    ''' </summary>
    Public Shared DisplayMiscellaneousAssignsJoints As CallBackDisplayMiscellaneousAssignsJoints
    Public Shared DisplayMiscellaneousAssignsFrames As CallBackDisplayMiscellaneousAssignsFrames
    Public Shared DisplayMiscellaneousAssignsCables As CallBackDisplayMiscellaneousAssignsCables
    Public Shared DisplayMiscellaneousAssignsTendons As CallBackDisplayMiscellaneousAssignsTendons
    Public Shared DisplayMiscellaneousAssignsAreas As CallBackDisplayMiscellaneousAssignsAreas
    Public Shared DisplayMiscellaneousAssignsSolids As CallBackDisplayMiscellaneousAssignsSolids
    Public Shared DisplayMiscellaneousAssignsLinks As CallBackDisplayMiscellaneousAssignsLinks

    ''' <summary>
    ''' Element-level misc-assign display slots follow the object-level pattern with element
    ''' view-model enums.
    ''' </summary>
    Public Shared DisplayMiscellaneousAssignsJointElements As CallBackDisplayMiscellaneousAssignsJointElements
    Public Shared DisplayMiscellaneousAssignsFrameElements As CallBackDisplayMiscellaneousAssignsFrameElements
    Public Shared DisplayMiscellaneousAssignsCableElements As CallBackDisplayMiscellaneousAssignsCableElements
    Public Shared DisplayMiscellaneousAssignsTendonElements As CallBackDisplayMiscellaneousAssignsTendonElements
    Public Shared DisplayMiscellaneousAssignsAreaElements As CallBackDisplayMiscellaneousAssignsAreaElements
    Public Shared DisplayMiscellaneousAssignsSolidElements As CallBackDisplayMiscellaneousAssignsSolidElements
    Public Shared DisplayMiscellaneousAssignsLinkElements As CallBackDisplayMiscellaneousAssignsLinkElements

    ''' <summary>
    ''' Takes an S_LoadPatternObjectAssignData record by reference, so the assigned method can write
    ''' back into it.
    ''' </summary>
    Public Shared DisplayLoadPatternObjectAssigns As CallBackDisplayLoadPatternObjectAssigns

    ''' <summary>
    ''' Object-level load-assign display slots each take a view-model enum, a load pattern and a
    ''' cSys. Further arguments vary by object kind.
    ''' </summary>
    Public Shared DisplayLoadAssignsJointObjects As CallBackDisplayLoadAssignsJointObjects
    Public Shared DisplayLoadAssignsFrameObjects As CallBackDisplayLoadAssignsFrameObjects
    Public Shared DisplayLoadAssignsCableObjects As CallBackDisplayLoadAssignsCableObjects
    Public Shared DisplayLoadAssignsTendonObjects As CallBackDisplayLoadAssignsTendonObjects
    Public Shared DisplayLoadAssignsAreaObjects As CallBackDisplayLoadAssignsAreaObjects
    Public Shared DisplayLoadAssignsSolidObjects As CallBackDisplayLoadAssignsSolidObjects
    Public Shared DisplayLoadAssignsLinkObjects As CallBackDisplayLoadAssignsLinkObjects
    ''' <summary>
    ''' Reports a maximum count of area object points by reference.
    ''' </summary>
    Public Shared GetMaximumNumberOfAreaObjectPoints As CallBackGetMaximumNumberOfAreaObjectPoints

    ''' <summary>
    ''' Element-level load-assign display slots mirror the object-level ones with element view-model
    ''' enums, minus some object-only extras.
    ''' </summary>
    Public Shared DisplayLoadAssignsJointElements As CallBackDisplayLoadAssignsJointElements
    Public Shared DisplayLoadAssignsFrameElements As CallBackDisplayLoadAssignsFrameElements
    Public Shared DisplayLoadAssignsCableElements As CallBackDisplayLoadAssignsCableElements
    Public Shared DisplayLoadAssignsTendonElements As CallBackDisplayLoadAssignsTendonElements
    Public Shared DisplayLoadAssignsAreaElements As CallBackDisplayLoadAssignsAreaElements
    Public Shared DisplayLoadAssignsSolidElements As CallBackDisplayLoadAssignsSolidElements
    Public Shared DisplayLoadAssignsLinkElements As CallBackDisplayLoadAssignsLinkElements


    ''' <summary>
    ''' Answers directly through its Boolean result, with no arguments.
    ''' </summary>
    Public Shared GetShellStressConcreteDesignPossible As CallBackGetShellStressConcreteDesignPossible
    Public Shared SelectGroupNames As CallBackSelectGroupNames
    Public Shared SelectGroupNamesForDisplayOptionColors As CallBackSelectGroupNamesForDisplayOptionColors
    ''' <summary>
    ''' Takes three Integers by reference and returns a Double directly.
    ''' </summary>
    Public Shared GetShellLayerIntegrationPointLocation As CallBackGetShellLayerIntegrationPointLocation
    Public Shared GetFrameHingeAssignDimed As CallBackGetFrameHingeAssignDimed
    ''' <summary>
    ''' Readiness of the analysis model comes back through a ByRef value. DoCreateAnalysisModel
    ''' takes no arguments.
    ''' </summary>
    Public Shared GetAnalysisModelReady As CallBackGetAnalysisModelReady
    Public Shared DoCreateAnalysisModel As CallBackDoCreateAnalysisModel
    ''' <summary>
    ''' Results readiness is reported through a ByRef value, separate from the Boolean result.
    ''' </summary>
    Public Shared GetSapResultsReady As CallBackGetSapResultsReady
    ''' <summary>
    ''' Both checks take the responseCaseType and caseComboIndex pair that GetCaseOrCombo produces,
    ''' and answer through a ByRef value.
    ''' </summary>
    Public Shared GetCaseComboCanBeAnimated As CallBackGetCaseComboCanBeAnimated
    Public Shared GetCaseComboCanDisplayHingeResults As CallBackGetCaseComboCanDisplayHingeResults
#End Region



#Region "Named Sets"
    ''' <summary>
    ''' Saving takes exactly the Display parameters for virtual work or member rating. Showing
    ''' returns them by reference, and the Exists slots report a ByRef flag.
    ''' </summary>
    Public Shared SaveNamedSetVirtualWork As CallBackSaveNamedSetVirtualWork
    Public Shared ShowNamedSetVirtualWork As CallBackShowNamedSetVirtualWork
    Public Shared NamedSetVirtualWorkExists As CallBackNamedSetVirtualWorkExists
    ''' <summary>
    ''' The member-rating show slot takes RequestName by value, while the virtual-work show slot
    ''' returns its case names by reference.
    ''' </summary>
    Public Shared SaveNamedSetMemberRating As CallBackSaveNamedSetMemberRating
    Public Shared ShowNamedSetMemberRating As CallBackShowNamedSetMemberRating
    Public Shared NamedSetMemberRatingExists As CallBackNamedSetMemberRatingExists
#End Region

    ''' <summary>
    ''' Seventeen positional parameters: four Integers, five Doubles and eight Booleans. Swapping
    ''' two of the same type compiles silently, so named arguments at the call site guard the order.
    ''' </summary>
    Public Delegate Function CallBackAssignAreaAutoMesh(meshOption As Integer, number12 As Integer, number13 As Integer, length12 As Double, length13 As Double, pointsOnEdgeFromLines As Boolean, pointsOnEdgeFromPoints As Boolean, cookieCutExtendAllLines As Boolean, cookieCutLineRotation As Double, generalDivideMaximumSize As Double, localAxesForAddedPointsSameOnEdge As Boolean, localAxesForAddedPointsSameOnFace As Boolean, addRestraintsOnEdge As Boolean, addRestraintsOnFace As Boolean, meshingGroup As Integer, isSubMesh As Boolean, maximumSubmeshedSize As Double) As Boolean
    Public Delegate Function CallBackAssignAreaEdgeConstraints(createConstraints As Boolean) As Boolean
    ''' <summary>
    ''' The List is ByRef, so the assigned method may swap in a new list object, and callers must
    ''' not keep an older reference to it.
    ''' </summary>
    Public Delegate Function CallBackAssignAreaEdgeReleases(ByRef edgeReleaseList As List(Of CSIMDIForm.SAP2000Form.S_ShellEdgeRelease)) As Boolean
    ''' <summary>
    ''' Takes a single plane vector, unlike the link form, which adds an axial vector.
    ''' </summary>
    Public Delegate Function CallBackAssignAreaLocalAxesAdvanced(angle As Double, plane2 As Integer, planeVector As CSIMDIForm.SAP2000Form.TYVectorSpecification) As Boolean
    Public Delegate Function CallBackAssignAreaLocalAxesResetToDefault() As Boolean
    Public Delegate Function CallBackAssignAreaLocalAxesStandard(angle As Double) As Boolean
    ''' <summary>
    ''' Mass plus applyOption is the shape shared by frame, cable and area mass.
    ''' </summary>
    Public Delegate Function CallBackAssignAreaMass(mass As Double, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    Public Delegate Function CallBackAssignAreaMaterialOverwrite(materialOverwriteOption As Integer, materialIndex As Integer) As Boolean
    Public Delegate Function CallBackAssignAreaMaterialTemperature(temperature As Double, jointPattern As Integer) As Boolean
    ''' <summary>
    ''' The source enum belongs to AssignAreaRebarRatioForCreepViewModel, distinct from the frame
    ''' version.
    ''' </summary>
    Public Delegate Function CallBackAssignAreaRebarRatioForCreep(source As AssignAreaRebarRatioForCreepViewModel.eSource, userRatio As Double) As Boolean
    Public Delegate Function CallBackAssignAreaReverseLocal3(keepAssignsInThisOrientation As Integer) As Boolean
    ''' <summary>
    ''' TYSSpring is shared with the solid springs slot.
    ''' </summary>
    Public Delegate Function CallBackAssignAreaSprings(oneAreaSpring As CSIMDIForm.SAP2000Form.TYSSpring, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    Public Delegate Function CallBackAssignAreaStiffnessModifiers(modifier As CSIMDIForm.SAP2000Form.TYShModifier) As Boolean
    ''' <summary>
    ''' The thickness and offset arrays are passed ByVal. Arrays are reference types, so the
    ''' assigned method can still change their elements, but it cannot replace the caller's array.
    ''' </summary>
    Public Delegate Function CallBackAssignAreaThicknessOverwrites(thicknessType As Integer, thicknessPattern As Integer, thicknessPatternSF As Double, thickness As Double(), offsetType As Integer, offsetPattern As Integer, offsetPatternSF As Double, offset As Double()) As Boolean
    Public Delegate Function CallBackAssignCableMass(mass As Double, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    Public Delegate Function CallBackAssignCableMaterialOverwrite(materialOverwriteOption As Integer, materialIndex As Integer) As Boolean
    Public Delegate Function CallBackAssignCableMaterialTemperature(temperature As Double, jointPattern As Integer) As Boolean
    ''' <summary>
    ''' Cable output stations omit the two add-at flags of the frame slot.
    ''' </summary>
    Public Delegate Function CallBackAssignCableOutputStations(isMaximumSpacing As Boolean, maximumSpacing As Double, minimumNumberOfSections As Integer) As Boolean
    Public Delegate Function CallBackAssignCableProperty(cablePropertyIndex As Integer) As Boolean
    Public Delegate Function CallBackAssignCablePropertyModifiers(modifier As CSIMDIForm.SAP2000Form.TYFModifier) As Boolean
    Public Delegate Function CallBackAssignCableReverseConnectivity(keepAssignsInThisOrientation As Integer) As Boolean
    ''' <summary>
    ''' Three flags, a minimum segment count, a maximum length and a maximum angle are passed in
    ''' that order.
    ''' </summary>
    Public Delegate Function CallBackAssignFrameAutomaticFrameMesh(isAutoMesh As Boolean, isAutoMeshAtPoints As Boolean, isAutoMeshAtLines As Boolean, minNumSegments As Integer, maxLength As Double, maxDegrees As Double) As Boolean
    ''' <summary>
    ''' rigidAuto is passed alongside explicit lengths, so both are always supplied whatever the
    ''' flag.
    ''' </summary>
    Public Delegate Function CallBackAssignFrameEndLengthOffsets(rigidAuto As Boolean, lengthI As Double, lengthJ As Double, rigidZone As Double) As Boolean
    Public Delegate Function CallBackAssignFrameEndSkews(skewI As Double, skewJ As Double) As Boolean
    ''' <summary>
    ''' Five Booleans and two Doubles are interleaved, so positional mistakes compile silently.
    ''' </summary>
    Public Delegate Function CallBackAssignFrameHingeOverwrites(allowAutoSubdivide As Boolean, allowHingeBehavior As Boolean, isAutoSubdivide As Boolean, relativeLength As Double, isDoNotDropLoad As Boolean, limitingNegativeStiffnessRatio As Double, isUseHingeLengthOverwriteInstead As Boolean) As Boolean
    Public Delegate Function CallBackAssignFrameHingeProperties(frameHingeAssign As CSIMDIForm.SAP2000Form.S_FrameHingeAssign, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    ''' <summary>
    ''' cardinalPoint and cSys are both Integers and sit apart in the list. Mixing them up compiles,
    ''' so argument order matters.
    ''' </summary>
    Public Delegate Function CallBackAssignFrameInsertionPoint(cardinalPoint As Integer, mirror2 As Boolean, mirror3 As Boolean, transformStiffness As Boolean, cSys As Integer, offsetI1 As Double, offsetI2 As Double, offsetI3 As Double, offsetJ1 As Double, offsetJ2 As Double, offsetJ3 As Double) As Boolean
    Public Delegate Function CallBackAssignFrameLoadTransferOptions(allowTransfer As Boolean) As Boolean
    Public Delegate Function CallBackAssignFrameLocalAxesAdvanced(angle As Double, plane2 As Integer, planeVector As CSIMDIForm.SAP2000Form.TYVectorSpecification) As Boolean
    Public Delegate Function CallBackAssignFrameLocalAxesResetToDefault() As Boolean
    Public Delegate Function CallBackAssignFrameLocalAxesStandard(angle As Double) As Boolean
    Public Delegate Function CallBackAssignFrameMass(mass As Double, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    Public Delegate Function CallBackAssignFrameMaterialOverwrite(materialOverwriteOption As Integer, materialIndex As Integer) As Boolean
    Public Delegate Function CallBackAssignFrameMaterialTemperature(temperature As Double, jointPattern As Integer) As Boolean
    ''' <summary>
    ''' The frame form adds addAtIntersections and addAtConcentratedLoads to the cable form.
    ''' </summary>
    Public Delegate Function CallBackAssignFrameOutputStations(isMaximumSpacing As Boolean, maximumSpacing As Double, minimumNumberOfSections As Integer, addAtIntersections As Boolean, addAtConcentratedLoads As Boolean) As Boolean
    Public Delegate Function CallBackAssignFramePDeltaForce(cSys As Integer, force As Double, direction As Integer, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    Public Delegate Function CallBackAssignFramePropertyModifiers(modifier As CSIMDIForm.SAP2000Form.TYFModifier) As Boolean
    ''' <summary>
    ''' The four resistances are ordered service tensile, service compressive, ultimate tensile,
    ''' then ultimate compressive (the parameter spelled UltiComressiveResist).
    ''' </summary>
    Public Delegate Function CallBackAssignFrameRatingResistances(isService As Boolean, isUltimate As Boolean, ServTensileResist As Double, ServCompressiveResist As Double, UltiTensileResist As Double, UltiComressiveResist As Double) As Boolean
    Public Delegate Function CallBackAssignFrameRebarRatioForCreep(source As AssignFrameRebarRatioForCreepViewModel.eSource, userRatio As Double) As Boolean
    ''' <summary>
    ''' Takes an Integer array by value and a TYFFixity record.
    ''' </summary>
    Public Delegate Function CallBackAssignFrameReleasesPartialFixity(IR As Integer(), oneFFixity As CSIMDIForm.SAP2000Form.TYFFixity) As Boolean
    Public Delegate Function CallBackAssignFrameReverseConnectivity(keepAssignsInThisOrientation As Integer) As Boolean
    ''' <summary>
    ''' Besides the section index, nonprismatic values are always passed, even when
    ''' isNonprismaticUserParameters is False.
    ''' </summary>
    Public Delegate Function CallBackAssignFrameSection(frameSectionIndex As Integer, isNonprismaticUserParameters As Boolean, sVarTotalLength As Double, sVarRelStartLoc As Double) As Boolean
    Public Delegate Function CallBackAssignFrameSprings(oneFrameSpring As CSIMDIForm.SAP2000Form.TYFSpring, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    Public Delegate Function CallBackAssignFrameTensionCompressionLimits(isTensionLimit As Boolean, isCompressionLimit As Boolean, tensionLimit As Double, compressionLimit As Double) As Boolean
    ''' <summary>
    ''' Groups are passed as Integer indices, unlike SelectByGroup's names.
    ''' </summary>
    Public Delegate Function CallBackAssignGroup(selectedGroupList As List(Of Integer), applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    Public Delegate Function CallBackAssignJointConstraints(constraintObjectIndex As Integer) As Boolean
    ''' <summary>
    ''' The three rotations come in Z, Y, X order, and the two vectors follow plane2.
    ''' </summary>
    Public Delegate Function CallBackAssignJointLocalAxesAdvanced(rotationAboutZ As Double, rotationAboutY As Double, rotationAboutX As Double, plane2 As Integer, axialVector As CSIMDIForm.SAP2000Form.TYVectorSpecification, planeVector As CSIMDIForm.SAP2000Form.TYVectorSpecification) As Boolean
    Public Delegate Function CallBackAssignJointLocalAxesResetToDefault() As Boolean
    Public Delegate Function CallBackAssignJointLocalAxesStandard(rotationAboutZ As Double, rotationAboutY As Double, rotationAboutX As Double) As Boolean
    ''' <summary>
    ''' massValue is a ByRef array, so the assigned method can replace it.
    ''' </summary>
    Public Delegate Function CallBackAssignJointMasses(cSys As Integer, massType As AssignJointMassesViewModel.eMassType, mIndex As Integer, ByRef massValue As Double(), applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    Public Delegate Function CallBackAssignJointMergeNumbers(mergeNumber As Integer) As Boolean
    Public Delegate Function CallBackAssignJointPanelZones(panelZone As CSIMDIForm.SAP2000Form.TYPanelZone, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    ''' <summary>
    ''' Takes three separate lists (listZ, listWeight, listRestriction), and nothing in the
    ''' signature ties their lengths together. The first parameter is named jointPatternUndex.
    ''' </summary>
    Public Delegate Function CallBackAssignJointPattern(jointPatternUndex As Integer, patternType As Integer, constantA As Double, constantB As Double, constantC As Double, constantD As Double, listZ As List(Of Double), listWeight As List(Of Double), listRestriction As List(Of Integer), addedUniformValue As Double, restriction As Integer, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    ''' <summary>
    ''' Six flags in u1, u2, u3, r1, r2, r3 order; all six are always passed.
    ''' </summary>
    Public Delegate Function CallBackAssignJointRestraints(u1 As Boolean, u2 As Boolean, u3 As Boolean, r1 As Boolean, r2 As Boolean, r3 As Boolean) As Boolean
    ''' <summary>
    ''' The stiffness array is ByRef, matching the joint masses slot.
    ''' </summary>
    Public Delegate Function CallBackAssignJointSprings(cSys As Integer, ByRef springStiffness As Double(), applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    Public Delegate Function CallBackAssignLoadsAreaGravity(loadPatternIndex As Integer, coordSystemIndex As Integer, loadX As Double, loadY As Double, loadZ As Double, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    Public Delegate Function CallBackAssignLoadsAreaPorePressure(loadPatternIndex As Integer, jointPatternIndex As Integer, pressureType As Integer, pressure As Double, multiplier As Double, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    Public Delegate Function CallBackAssignLoadsAreaRotate(loadPatternIndex As Integer, angularVelocity As Double, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    Public Delegate Function CallBackAssignLoadsAreaStrain(loadPatternIndex As Integer, strainType As Integer, component As Integer, jointPatternIndex As Integer, strain As Double, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    Public Delegate Function CallBackAssignLoadsAreaSurfacePressure(loadPatternIndex As Integer, jointPatternIndex As Integer, face As Integer, pressureType As Integer, pressure As Double, multiplier As Double, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    Public Delegate Function CallBackAssignLoadsAreaTemperature(loadPatternIndex As Integer, areaTemperatureType As Integer, temperatureType As Integer, temperature As Double, jointPatternIndex As Integer, multiplier As Double, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    Public Delegate Function CallBackAssignLoadsAreaUniform(loadPatternIndex As Integer, coordSystemIndex As Integer, loadDirection As Integer, load As Double, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    Public Delegate Function CallBackAssignLoadsAreaUniformToFrames(loadPatternIndex As Integer, coordSystemIndex As Integer, loadDirection As Integer, loadDistribution As Integer, load As Double, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    Public Delegate Function CallBackAssignLoadsAreaWindCoefficients(loadPatternIndex As Integer, pressureOption As Integer, loadDistribution As Integer, coefficient As Double, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    Public Delegate Function CallBackAssignLoadsCableDeformation(oneDefLoad As CSIMDIForm.SAP2000Form.TYDefLoad, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    ''' <summary>
    ''' Four distance/load pairs plus loadUniform, identical to the frame distributed signature.
    ''' </summary>
    Public Delegate Function CallBackAssignLoadsCableDistributed(loadPatternIndex As Integer, coordSystemIndex As Integer, loadDirection As Integer, loadType As Integer, isRelativeDistance As Boolean, dist1 As Double, dist2 As Double, dist3 As Double, dist4 As Double, load1 As Double, load2 As Double, load3 As Double, load4 As Double, loadUniform As Double, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    Public Delegate Function CallBackAssignLoadsCableGravity(loadPatternIndex As Integer, coordSystemIndex As Integer, loadX As Double, loadY As Double, loadZ As Double, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    Public Delegate Function CallBackAssignLoadsCableStrain(loadPatternIndex As Integer, strainType As Integer, component As Integer, jointPatternIndex As Integer, strain As Double, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    Public Delegate Function CallBackAssignLoadsCableTargetForce(oneTFLoad As CSIMDIForm.SAP2000Form.TYTFLoad, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    Public Delegate Function CallBackAssignLoadsCableTemperature(loadPatternIndex As Integer, temperatureType As Integer, temperature As Double, jointPatternIndex As Integer, multiplier As Double, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    Public Delegate Function CallBackAssignLoadsFrameDeformation(oneDefLoad As CSIMDIForm.SAP2000Form.TYDefLoad, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    ''' <summary>
    ''' Same as the cable form. isRelativeDistance governs how all four distances are read.
    ''' </summary>
    Public Delegate Function CallBackAssignLoadsFrameDistributed(loadPatternIndex As Integer, coordSystemIndex As Integer, loadDirection As Integer, loadType As Integer, isRelativeDistance As Boolean, dist1 As Double, dist2 As Double, dist3 As Double, dist4 As Double, load1 As Double, load2 As Double, load3 As Double, load4 As Double, loadUniform As Double, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    Public Delegate Function CallBackAssignLoadsFrameFireproofing(fireProofing As CSIMDIForm.SAP2000Form.TYFFireProofing, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    Public Delegate Function CallBackAssignLoadsFrameGravity(loadPatternIndex As Integer, coordSystemIndex As Integer, loadX As Double, loadY As Double, loadZ As Double, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    ''' <summary>
    ''' Same as distributed without loadUniform.
    ''' </summary>
    Public Delegate Function CallBackAssignLoadsFramePoint(loadPatternIndex As Integer, coordSystemIndex As Integer, loadDirection As Integer, loadType As Integer, isRelativeDistance As Boolean, dist1 As Double, dist2 As Double, dist3 As Double, dist4 As Double, load1 As Double, load2 As Double, load3 As Double, load4 As Double, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    Public Delegate Function CallBackAssignLoadsFrameStrain(loadPatternIndex As Integer, strainType As Integer, component As Integer, jointPatternIndex As Integer, strain As Double, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    Public Delegate Function CallBackAssignLoadsFrameTargetForce(oneTFLoad As CSIMDIForm.SAP2000Form.TYTFLoad, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    ''' <summary>
    ''' frameTemperatureType precedes temperatureType. The area form uses areaTemperatureType in
    ''' that place.
    ''' </summary>
    Public Delegate Function CallBackAssignLoadsFrameTemperature(loadPatternIndex As Integer, frameTemperatureType As Integer, temperatureType As Integer, temperature As Double, jointPatternIndex As Integer, multiplier As Double, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    Public Delegate Function CallBackAssignLoadsFrameWaveOverwrites(myWaveOverwriteLine As CSIMDIForm.SAP2000Form.S_WaveOverwrite, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    Public Delegate Function CallBackAssignLoadsFrameWindOverwrites(myWindOverwriteLine As CSIMDIForm.SAP2000Form.S_WindOverwrite, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    ''' <summary>
    ''' Three forces, then three moments.
    ''' </summary>
    Public Delegate Function CallBackAssignLoadsJointForces(loadPatternIndex As Integer, coordSystemIndex As Integer, forceX As Double, forceY As Double, forceZ As Double, momentX As Double, momentY As Double, momentZ As Double, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    Public Delegate Function CallBackAssignLoadsJointGroundDisplacements(loadPatternIndex As Integer, coordSystemIndex As Integer, displX As Double, displY As Double, displZ As Double, rotationX As Double, rotationY As Double, rotationZ As Double, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    Public Delegate Function CallBackAssignLoadsLinkGravity(loadPatternIndex As Integer, coordSystemIndex As Integer, loadX As Double, loadY As Double, loadZ As Double, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    Public Delegate Function CallBackAssignLoadsSolidGravity(loadPatternIndex As Integer, coordSystemIndex As Integer, loadX As Double, loadY As Double, loadZ As Double, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    Public Delegate Function CallBackAssignLoadsSolidPorePressure(loadPatternIndex As Integer, jointPatternIndex As Integer, pressureType As Integer, pressure As Double, multiplier As Double, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    Public Delegate Function CallBackAssignLoadsSolidStrain(loadPatternIndex As Integer, strainType As Integer, component As Integer, jointPatternIndex As Integer, strain As Double, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    Public Delegate Function CallBackAssignLoadsSolidSurfacePressure(loadPatternIndex As Integer, jointPatternIndex As Integer, face As Integer, pressureType As Integer, pressure As Double, multiplier As Double, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    Public Delegate Function CallBackAssignLoadsSolidTemperature(loadPatternIndex As Integer, temperatureType As Integer, temperature As Double, jointPatternIndex As Integer, multiplier As Double, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    Public Delegate Function CallBackAssignLoadsTendonDeformation(oneDefLoad As CSIMDIForm.SAP2000Form.TYDefLoad, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    Public Delegate Function CallBackAssignLoadsTendonGravity(loadPatternIndex As Integer, coordSystemIndex As Integer, loadX As Double, loadY As Double, loadZ As Double, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    Public Delegate Function CallBackAssignLoadsTendonStrain(loadPatternIndex As Integer, strainType As Integer, component As Integer, jointPatternIndex As Integer, strain As Double, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    ''' <summary>
    ''' Thirteen parameters. force and stress are both passed, with loadType selecting between them,
    ''' followed by five separate loss Doubles.
    ''' </summary>
    Public Delegate Function CallBackAssignLoadsTendonStress(loadPatternIndex As Integer, loadType As Integer, force As Double, stress As Double, jackLocation As Integer, curvatureCoefficient As Double, wobbleCoefficient As Double, lossAnchorage As Double, lossShortening As Double, lossCreep As Double, lossShrinkage As Double, lossSteelRelax As Double, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    Public Delegate Function CallBackAssignLoadsTendonTargetForce(oneTFLoad As CSIMDIForm.SAP2000Form.TYTFLoad, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    Public Delegate Function CallBackAssignLoadsTendonTemperature(loadPatternIndex As Integer, temperatureType As Integer, temperature As Double, jointPatternIndex As Integer, multiplier As Double, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    Public Delegate Function CallBackAssignNLLinkFDProperty(nllinkFDPropertyIndex As Integer) As Boolean
    Public Delegate Function CallBackAssignNLLinkLocalAxesAdvanced(angle As Double, plane2 As Integer, axialVector As CSIMDIForm.SAP2000Form.TYVectorSpecification, planeVector As CSIMDIForm.SAP2000Form.TYVectorSpecification) As Boolean
    Public Delegate Function CallBackAssignNLLinkLocalAxesResetToDefault() As Boolean
    Public Delegate Function CallBackAssignNLLinkLocalAxesStandard(angle As Double) As Boolean
    Public Delegate Function CallBackAssignNLLinkProperty(nllinkPropertyIndex As Integer) As Boolean
    ''' <summary>
    ''' A single multiplier Double rather than a modifier record.
    ''' </summary>
    Public Delegate Function CallBackAssignNLLinkPropertyModifiers(NPRMultiplier As Double) As Boolean
    Public Delegate Function CallBackAssignShellSection(frameSectionIndex As Integer) As Boolean
    ''' <summary>
    ''' Three counts and three lengths for three directions, plus two restraint flags.
    ''' </summary>
    Public Delegate Function CallBackAssignSolidAutoMesh(meshOption As AssignSolidAutoMeshViewModel.eMeshOption, number12 As Integer, number13 As Integer, number15 As Integer, length12 As Double, length13 As Double, length15 As Double, addRestraintsOnEdge As Boolean, addRestraintsOnFace As Boolean) As Boolean
    Public Delegate Function CallBackAssignSolidEdgeConstraints(createConstraints As Boolean) As Boolean
    Public Delegate Function CallBackAssignSolidLocalAxesAdvanced(rotationAboutZ As Double, rotationAboutY As Double, rotationAboutX As Double, plane2 As Integer, axialVector As CSIMDIForm.SAP2000Form.TYVectorSpecification, planeVector As CSIMDIForm.SAP2000Form.TYVectorSpecification) As Boolean
    Public Delegate Function CallBackAssignSolidLocalAxesResetToDefault() As Boolean
    Public Delegate Function CallBackAssignSolidLocalAxesStandard(rotationAboutZ As Double, rotationAboutY As Double, rotationAboutX As Double) As Boolean
    Public Delegate Function CallBackAssignSolidMaterialTemperature(temperature As Double, jointPattern As Integer) As Boolean
    Public Delegate Function CallBackAssignSolidProperty(solidPropertyIndex As Integer) As Boolean
    Public Delegate Function CallBackAssignSolidSprings(oneSolidSpring As CSIMDIForm.SAP2000Form.TYSSpring, applyOption As ViewModelBaseAssign.eApplyOption) As Boolean
    ''' <summary>
    ''' Three Integers: old face, new face and option.
    ''' </summary>
    Public Delegate Function CallBackAssignSolidSwitchFaces(oldFace As Integer, newFace As Integer, assignmentOption As Integer) As Boolean
    Public Delegate Function CallBackAssignTendonLocalAxesResetToDefault() As Boolean
    Public Delegate Function CallBackAssignTendonLocalAxesStandard(angle As Double) As Boolean
    Public Delegate Function CallBackAssignTendonMaterialTemperature(temperature As Double, jointPattern As Integer) As Boolean
    Public Delegate Function CallBackAssignTendonProperty(tendonPropertyIndex As Integer) As Boolean
    Public Delegate Function CallBackAssignTendonTensionCompressionLimits(isTensionLimit As Boolean, isCompressionLimit As Boolean, tensionLimit As Double, compressionLimit As Double) As Boolean
    ''' <summary>
    ''' Reports two ByRef flags in addition to the Boolean result.
    ''' </summary>
    Public Delegate Function CallBackCheckSelectedEdgesAndPointsForAreaExpandShrink(ByRef selectedAreaEdgeExists As Boolean, ByRef selectedAreaPointExists As Boolean) As Boolean
    Public Delegate Function CallBackCleanHingePropertiesNow() As Boolean
    ''' <summary>
    ''' Inverse of CallBackConvertCaseXToStepNumber for the same case type and index. It returns a
    ''' Double directly.
    ''' </summary>
    Public Delegate Function CallBackConvertCaseStepNumberToX(caseType As Integer, caseIndex As Integer, caseStep As Integer) As Double
    Public Delegate Function CallBackConvertCaseXToStepNumber(caseType As Integer, caseIndex As Integer, caseX As Double) As Integer
    ''' <summary>
    ''' The record and the success flag are both ByRef, so the converted assignment replaces the
    ''' caller's record.
    ''' </summary>
    Public Delegate Function CallBackConvertToUserDefinedHinge(ByRef oneFrameHingeAssign As CSIMDIForm.SAP2000Form.S_FrameHingeAssign, ByRef conversionSuccessful As Boolean) As Boolean
    ''' <summary>
    ''' Follows the common five-parameter prefix with contour range, averaging, deformed and
    ''' continuous flags, and a stress component.
    ''' </summary>
    Public Delegate Function CallBackDisplayAsolidStresses(caseComboName As String, isPhaseAngle As Boolean, phaseAngle As Double, multivalueType As ViewModelBaseDisplayWithCaseComboSelection.eMultiValueType, oneStepNumber As Integer, isAutoContourRange As Boolean, contourMin As Double, contourMax As Double, stressAveragingType As DisplayAsolidStressesViewModel.eStressAveraging, showDeformedShape As Boolean, showContinuousContours As Boolean, componentStress As DisplayAsolidStressesViewModel.eComponentStress) As Boolean
    Public Delegate Function CallBackDisplayConcreteShellDesignResults(caseComboName As String, isPhaseAngle As Boolean, phaseAngle As Double, multivalueType As ViewModelBaseDisplayWithCaseComboSelection.eMultiValueType, oneStepNumber As Integer, isAutoContourRange As Boolean, contourMin As Double, contourMax As Double, averagingType As DisplayConcreteShellDesignResultsViewModel.eAveraging, showDeformedShape As Boolean, showContinuousContours As Boolean, componentConcreteDesign As DisplayConcreteShellDesignResultsViewModel.eComponentConcreteDesign, face As DisplayConcreteShellDesignResultsViewModel.eFace, direction As DisplayConcreteShellDesignResultsViewModel.eDirection) As Boolean
    ''' <summary>
    ''' Twenty-six parameters, ending with animation steps, times and a hinge-dot type.
    ''' timeHistoryDisplayType has no counterpart in the matching current-display getter.
    ''' </summary>
    Public Delegate Function CallBackDisplayDeformedShape(caseComboName As String, isPhaseAngle As Boolean, phaseAngle As Double, multivalueType As ViewModelBaseDisplayWithCaseComboSelection.eMultiValueType, oneStepNumber As Integer, scalingType As DisplayDeformedShapeViewModel.eScalingType, scaleFactor As Double, isWireShadow As Boolean, isCubicCurve As Boolean, drawContoursOnObjects As Boolean, isContinuousContours As Boolean, contourComponent As DisplayDeformedShapeViewModel.eContourComponent, isAutoContourRange As Boolean, contourMin As Double, contourMax As Double, timeHistoryDisplayType As ViewModelBaseDisplayWithCaseComboSelection.eTHDisplayType, animationType As Integer, animationIsSingleStepPositiveOnly As Boolean, animationSingleStepIncrementType As Integer, animationStartStep As Integer, animationEndStep As Integer, animationStepIncrement As Integer, animationStartTime As Double, animationEndTime As Double, animationTimeIncrement As Double, hingeStateColoredDotsType As DisplayDeformedShapeViewModel.eHingeStateColoredDotsType) As Boolean
    ''' <summary>
    ''' Sixteen parameters, mirrored exactly by the current-display getter.
    ''' </summary>
    Public Delegate Function CallBackDisplayFrameForces(caseComboName As String, isPhaseAngle As Boolean, phaseAngle As Double, multivalueType As ViewModelBaseDisplayWithCaseComboSelection.eMultiValueType, oneStepNumber As Integer, displayType As DisplayFrameForcesStressesViewModel.eDisplayType, componentForce As DisplayFrameForcesStressesViewModel.eComponentForce, componentStress As DisplayFrameForcesStressesViewModel.eComponentStress, stressPoint As DisplayFrameForcesStressesViewModel.eStressPoint, plotType As DisplayFrameForcesStressesViewModel.ePlotType, scalingType As DisplayFrameForcesStressesViewModel.eScalingType, scaleFactor As Double, diagramOption As DisplayFrameForcesStressesViewModel.eDiagramOption, isAutoContourRange As Boolean, contourMin As Double, contourMax As Double) As Boolean
    Public Delegate Function CallBackDisplayJointReactions(caseComboName As String, isPhaseAngle As Boolean, phaseAngle As Double, multivalueType As ViewModelBaseDisplayWithCaseComboSelection.eMultiValueType, oneStepNumber As Integer, displayType As DisplayJointReactionsViewModel.eDisplayType) As Boolean
    Public Delegate Function CallBackDisplayLinkForces(caseComboName As String, isPhaseAngle As Boolean, phaseAngle As Double, multivalueType As ViewModelBaseDisplayWithCaseComboSelection.eMultiValueType, oneStepNumber As Integer, componentForce As DisplayLinkForcesViewModel.eComponentForce, scalingType As DisplayLinkForcesViewModel.eScalingType, scaleFactor As Double, diagramOption As DisplayLinkForcesViewModel.eDiagramOption) As Boolean
    ''' <summary>
    ''' Element form without the distribution and windSurface values of the object form.
    ''' </summary>
    Public Delegate Function CallBackDisplayLoadAssignsAreaElements(loadType As DisplayLoadAssignsAreaElementsViewModel.eLoadType, loadPattern As Integer, cSys As Integer, uniformLoadDirection As Integer, surfacePressureFace As Integer, strainComponent As Integer) As Boolean
    Public Delegate Function CallBackDisplayLoadAssignsAreaObjects(loadType As DisplayLoadAssignsAreaObjectsViewModel.eLoadType, loadPattern As Integer, cSys As Integer, uniformLoadDirection As Integer, distribution As Integer, surfacePressureFace As Integer, strainComponent As Integer, windSurface As Integer) As Boolean
    Public Delegate Function CallBackDisplayLoadAssignsCableElements(loadType As DisplayLoadAssignsCableElementsViewModel.eLoadType, loadPattern As Integer, cSys As Integer, strainComponent As Integer, showJointLoadsWithSpanLoads As Boolean, showSpanLoadingValues As Boolean) As Boolean
    Public Delegate Function CallBackDisplayLoadAssignsCableObjects(loadType As DisplayLoadAssignsCableObjectsViewModel.eLoadType, loadPattern As Integer, cSys As Integer, strainComponent As Integer, showJointLoadsWithSpanLoads As Boolean, showSpanLoadingValues As Boolean) As Boolean
    Public Delegate Function CallBackDisplayLoadAssignsFrameElements(loadType As DisplayLoadAssignsFrameElementsViewModel.eLoadType, loadPattern As Integer, cSys As Integer, strainComponent As Integer, showJointLoadsWithSpanLoads As Boolean, showSpanLoadingValues As Boolean) As Boolean
    Public Delegate Function CallBackDisplayLoadAssignsFrameObjects(loadType As DisplayLoadAssignsFrameObjectsViewModel.eLoadType, loadPattern As Integer, cSys As Integer, strainComponent As Integer, waveLoadStep As Integer, showJointLoadsWithSpanLoads As Boolean, showSpanLoadingValues As Boolean) As Boolean
    Public Delegate Function CallBackDisplayLoadAssignsJointElements(loadType As DisplayLoadAssignsJointElementsViewModel.eLoadType, loadPattern As Integer, cSys As Integer, showLoadValues As Boolean) As Boolean
    Public Delegate Function CallBackDisplayLoadAssignsJointObjects(loadType As DisplayLoadAssignsJointObjectsViewModel.eLoadType, loadPattern As Integer, cSys As Integer, showLoadValues As Boolean) As Boolean
    Public Delegate Function CallBackDisplayLoadAssignsLinkElements(loadType As DisplayLoadAssignsLinkElementsViewModel.eLoadType, loadPattern As Integer, cSys As Integer) As Boolean
    Public Delegate Function CallBackDisplayLoadAssignsLinkObjects(loadType As DisplayLoadAssignsLinkObjectsViewModel.eLoadType, loadPattern As Integer, cSys As Integer) As Boolean
    Public Delegate Function CallBackDisplayLoadAssignsSolidElements(loadType As DisplayLoadAssignsSolidElementsViewModel.eLoadType, loadPattern As Integer, cSys As Integer, face As Integer, strainComponent As Integer) As Boolean
    Public Delegate Function CallBackDisplayLoadAssignsSolidObjects(loadType As DisplayLoadAssignsSolidObjectsViewModel.eLoadType, loadPattern As Integer, cSys As Integer, face As Integer, strainComponent As Integer) As Boolean
    Public Delegate Function CallBackDisplayLoadAssignsTendonElements(loadType As DisplayLoadAssignsTendonElementsViewModel.eLoadType, loadPattern As Integer, cSys As Integer, strainComponent As Integer) As Boolean
    Public Delegate Function CallBackDisplayLoadAssignsTendonObjects(loadType As DisplayLoadAssignsTendonObjectsViewModel.eLoadType, loadPattern As Integer, cSys As Integer, strainComponent As Integer, showCalculatedLoadingValues As Boolean) As Boolean
    ''' <summary>
    ''' The record is passed ByRef and may be written back.
    ''' </summary>
    Public Delegate Function CallBackDisplayLoadPatternObjectAssigns(ByRef loadData As CSIMDIForm.SAP2000Form.S_LoadPatternObjectAssignData) As Boolean
    ''' <summary>
    ''' Member rating takes a request name, a limit and two flags, and is mirrored by the save slot.
    ''' </summary>
    Public Delegate Function CallBackDisplayMemberRating(RequestName As String, showValuesBelow As Boolean, LimitValue As Double, SelectFrames As Boolean) As Boolean
    Public Delegate Function CallBackDisplayMiscellaneousAssignsAreaElements(assignmentType As DisplayMiscAssignsAreaElementsViewModel.eAssignmentType) As Boolean
    Public Delegate Function CallBackDisplayMiscellaneousAssignsAreas(assignmentType As DisplayMiscAssignsAreaObjectsViewModel.eAssignmentType) As Boolean
    Public Delegate Function CallBackDisplayMiscellaneousAssignsCableElements(assignmentType As DisplayMiscAssignsCableElementsViewModel.eAssignmentType) As Boolean
    Public Delegate Function CallBackDisplayMiscellaneousAssignsCables(assignmentType As DisplayMiscAssignsCableObjectsViewModel.eAssignmentType) As Boolean
    Public Delegate Function CallBackDisplayMiscellaneousAssignsFrameElements(assignmentType As DisplayMiscAssignsFrameElementsViewModel.eAssignmentType) As Boolean
    Public Delegate Function CallBackDisplayMiscellaneousAssignsFrames(assignmentType As DisplayMiscAssignsFrameObjectsViewModel.eAssignmentType) As Boolean
    ''' <summary>
    ''' The joint forms add a name String and a cSys, which the other misc-assign forms lack.
    ''' </summary>
    Public Delegate Function CallBackDisplayMiscellaneousAssignsJointElements(assignmentType As DisplayMiscAssignsJointElementsViewModel.eAssignmentType, SelectedName As String, cSys As Integer) As Boolean
    Public Delegate Function CallBackDisplayMiscellaneousAssignsJoints(assignmentType As DisplayMiscAssignsJointObjectsViewModel.eAssignmentType, SelectedName As String, cSys As Integer) As Boolean
    Public Delegate Function CallBackDisplayMiscellaneousAssignsLinkElements(assignmentType As DisplayMiscAssignsLinkElementsViewModel.eAssignmentType) As Boolean
    Public Delegate Function CallBackDisplayMiscellaneousAssignsLinks(assignmentType As DisplayMiscAssignsLinkObjectsViewModel.eAssignmentType) As Boolean
    Public Delegate Function CallBackDisplayMiscellaneousAssignsSolidElements(assignmentType As DisplayMiscAssignsSolidElementsViewModel.eAssignmentType) As Boolean
    Public Delegate Function CallBackDisplayMiscellaneousAssignsSolids(assignmentType As DisplayMiscAssignsSolidObjectsViewModel.eAssignmentType) As Boolean
    Public Delegate Function CallBackDisplayMiscellaneousAssignsTendonElements(assignmentType As DisplayMiscAssignsTendonElementsViewModel.eAssignmentType) As Boolean
    Public Delegate Function CallBackDisplayMiscellaneousAssignsTendons(assignmentType As DisplayMiscAssignsTendonObjectsViewModel.eAssignmentType) As Boolean
    Public Delegate Function CallBackDisplayPlaneStresses(caseComboName As String, isPhaseAngle As Boolean, phaseAngle As Double, multivalueType As ViewModelBaseDisplayWithCaseComboSelection.eMultiValueType, oneStepNumber As Integer, isAutoContourRange As Boolean, contourMin As Double, contourMax As Double, stressAveragingType As DisplayPlaneStressesViewModel.eStressAveraging, showDeformedShape As Boolean, showContinuousContours As Boolean, componentStress As DisplayPlaneStressesViewModel.eComponentStress) As Boolean
    ''' <summary>
    ''' Twenty-seven parameters, ending with five layer Strings. The current-display getter mirrors
    ''' all of them.
    ''' </summary>
    Public Delegate Function CallBackDisplayShellStresses(caseComboName As String, isPhaseAngle As Boolean, phaseAngle As Double, multivalueType As ViewModelBaseDisplayWithCaseComboSelection.eMultiValueType, oneStepNumber As Integer, isAutoContourRange As Boolean, contourMin As Double, contourMax As Double, stressAveragingType As DisplayShellStressesViewModel.eStressAveraging, showDeformedShape As Boolean, showContinuousContours As Boolean, displayType As DisplayShellStressesViewModel.eDisplayType, componentResultantForce As DisplayShellStressesViewModel.eComponentResultantForce, componentStress As DisplayShellStressesViewModel.eComponentStress, componentStrain As DisplayShellStressesViewModel.eComponentStrain, componentConcreteDesign As DisplayShellStressesViewModel.eComponentConcreteDesign, showFMaxAndFMinAsArrows As Boolean, showSMaxAndSMinAsArrows As Boolean, showEMaxAndEMinAsArrows As Boolean, normalizeStressesByMaterialStrength As Boolean, outputType As DisplayShellStressesViewModel.eOutputType, shellLayerDisplayType As DisplayShellStressesViewModel.eShellLayerDisplayType, shellLayerSectionPropertyName As String, shellLayerName As String, shellLayerThicknessLocation As String, shellLayerOnlyName As String, shellLayerOnlyThicknessLocation As String) As Boolean
    Public Delegate Function CallBackDisplaySoilPressure(caseComboName As String, isPhaseAngle As Boolean, phaseAngle As Double, multivalueType As ViewModelBaseDisplayWithCaseComboSelection.eMultiValueType, oneStepNumber As Integer, isAutoContourRange As Boolean, contourMin As Double, contourMax As Double, isShowDeformedShape As Boolean, isShowContinuousContours As Boolean) As Boolean
    Public Delegate Function CallBackDisplaySolidStresses(caseComboName As String, isPhaseAngle As Boolean, phaseAngle As Double, multivalueType As ViewModelBaseDisplayWithCaseComboSelection.eMultiValueType, oneStepNumber As Integer, isAutoContourRange As Boolean, contourMin As Double, contourMax As Double, stressAveragingType As DisplaySolidStressesViewModel.eStressAveraging, showDeformedShape As Boolean, showContinuousContours As Boolean, componentType As DisplaySolidStressesViewModel.eComponentType, componentStress As DisplaySolidStressesViewModel.eComponentStress, showSMaxAndSMidAndSMinAsArrows As Boolean, componentStrain As DisplaySolidStressesViewModel.eComponentStrain, showEMaxAndEMidAndEMinAsArrows As Boolean) As Boolean
    ''' <summary>
    ''' Takes two case names as Strings, a value type and a showValues flag.
    ''' </summary>
    Public Delegate Function CallBackDisplayVirtualWork(forceCaseName As String, displCaseName As String, valueType As DisplayVirtualWorkViewModel.eValueType, showValues As Boolean) As Boolean
    Public Delegate Function CallBackDoCreateAnalysisModel() As Boolean
    ''' <summary>
    ''' Fifteen parameters, close to the area auto-mesh shape.
    ''' </summary>
    Public Delegate Function CallBackEditAreaDivide(divideOption As Integer, number12 As Integer, number13 As Integer, size12 As Double, size13 As Double, pointOnEdgeIntersectionWithGrids As Boolean, pointOnEdgeIntersectionWithStraightFrames As Boolean, pointOnEdgePoints As Boolean, cookieCutExtendLines As Boolean, cookieCutLineRotation As Double, GeneralDivideMaxSize As Double, localAxesSameOnEdge As Boolean, localAxesSameOnFace As Boolean, restraintsAddedOnEdge As Boolean, restraintsAddedOnFace As Boolean) As Boolean
    Public Delegate Function CallBackEditAreaExpandShrink(formOption As Integer, offset As Double) As Boolean
    ''' <summary>
    ''' Only the values for the chosen divideOption apply, but all eight are passed.
    ''' </summary>
    Public Delegate Function CallBackEditFrameDivide(divideOption As Integer, numberFrames As Integer, lastOverFirstLengthRatio As Double, distanceType As Integer, distance As Double, coordinatePlane As Integer, coordinatePlaneIntersectionPoint As Double, gridPlane As Integer) As Boolean
    Public Delegate Function CallBackEditFrameTrimExtend(formOption As Integer) As Boolean
    ''' <summary>
    ''' Six merge flags, then an Integer for other assignments.
    ''' </summary>
    Public Delegate Function CallBackEditMergeDuplicates(mergeJointForces As Boolean, mergeJointMasses As Boolean, mergeFramePointLoads As Boolean, mergeFrameDistributedLoads As Boolean, mergeFrameAddedMass As Boolean, mergeAreaAddedMass As Boolean, otherAssignmentsOption As Integer) As Boolean
    Public Delegate Function CallBackEditMoveSelectedObjects(deltaX As Double, deltaY As Double, deltaZ As Double) As Boolean
    Public Delegate Function CallBackEditPointAddGridLine(cSysName As String, orientation As Integer, angle As Double) As Boolean
    Public Delegate Function CallBackEditPointAlign(alignType As Integer, ordinate As Double) As Boolean
    Public Delegate Function CallBackEditPointMerge(mergeTolerance As Double) As Boolean
    Public Delegate Function CallBackEditSolidDivide(number24 As Integer, number13 As Integer, number56 As Integer) As Boolean
    ''' <summary>
    ''' Fills stations and points into the caller's layout record in place.
    ''' </summary>
    Public Delegate Function CallBackFillLayoutLineStationsPoints(ByRef oneLayoutLine As CSIMDIForm.SAP2000Form.S_BridgeLayout) As Boolean
    ''' <summary>
    ''' Returns text directly.
    ''' </summary>
    Public Delegate Function CallBackFloatTxt(x As Double) As String
    ''' <summary>
    ''' The three for-form slots pair a ByRef existence flag with a ByRef record.
    ''' </summary>
    Public Delegate Function CallBackFrameHingeAssignmentForForm(ByRef assignmentExists As Boolean, ByRef frameHingeAssignment As CSIMDIForm.SAP2000Form.S_FrameHingeAssign) As Boolean
    Public Delegate Function CallBackFrameWaveOverwriteAssignmentForForm(ByRef assignmentExists As Boolean, ByRef frameWaveOverwrite As CSIMDIForm.SAP2000Form.S_WaveOverwrite) As Boolean
    Public Delegate Function CallBackFrameWindOverwriteAssignmentForForm(ByRef assignmentExists As Boolean, ByRef frameWindOverwrite As CSIMDIForm.SAP2000Form.S_WindOverwrite) As Boolean
    Public Delegate Function CallBackGenRefLineExistsForLayoutLine() As Boolean
    ''' <summary>
    ''' The analysis case list comes back as a ByRef count and ANALYSISCASEARRAY array.
    ''' </summary>
    Public Delegate Function CallBackGetAnalysisCases(ByRef myNumberAnalysisCases As Integer, ByRef myAnalysisCase As CSIMDIForm.SAP2000Form.ANALYSISCASEARRAY()) As Boolean
    Public Delegate Function CallBackGetAnalysisModelReady(ByRef value As Boolean) As Boolean
    Public Delegate Function CallBackGetAreaAutomaticAreaEdgeConstraintAssignsExist() As Boolean
    Public Delegate Function CallBackGetAreaEdgeReleaseAssignsExist() As Boolean
    ''' <summary>
    ''' Takes a load pattern plus eight ByRef flags.
    ''' </summary>
    Public Delegate Function CallBackGetAreaElementLoadAssignsExist(loadPatternIndex As Integer, ByRef uniform As Boolean, ByRef gravity As Boolean, ByRef surfacePressure As Boolean, ByRef porePressure As Boolean, ByRef temperature As Boolean, ByRef temperatureGradient33 As Boolean, ByRef strain As Boolean, ByRef rotate As Boolean) As Boolean
    Public Delegate Function CallBackGetAreaJointOffsetOverwriteAssignsExist() As Boolean
    ''' <summary>
    ''' Takes a load pattern plus ten ByRef flags, two more than the element form.
    ''' </summary>
    Public Delegate Function CallBackGetAreaLoadAssignsExist(loadPatternIndex As Integer, ByRef uniform As Boolean, ByRef uniformToFrame As Boolean, ByRef gravity As Boolean, ByRef surfacePressure As Boolean, ByRef porePressure As Boolean, ByRef temperature As Boolean, ByRef temperatureGradient33 As Boolean, ByRef strain As Boolean, ByRef rotate As Boolean, ByRef windPressure As Boolean) As Boolean
    Public Delegate Function CallBackGetAreaMassAssignsExist() As Boolean
    Public Delegate Function CallBackGetAreaMaterialOverwriteAssignsExist() As Boolean
    Public Delegate Function CallBackGetAreaMaterialTemperatureAssignsExist() As Boolean
    Public Delegate Function CallBackGetAreaObjects(ByRef myNumberAreaObjects As Integer, ByRef myAreaObject As CSIMDIForm.SAP2000Form.S_AREAOBJECTS()) As Boolean
    Public Delegate Function CallBackGetAreaObjectsExist() As Boolean
    Public Delegate Function CallBackGetAreaRebarRatioForCreepAssignsExist() As Boolean
    Public Delegate Function CallBackGetAreaSpringAssignsExist() As Boolean
    Public Delegate Function CallBackGetAreaStiffnessModifierAssignsExist() As Boolean
    Public Delegate Function CallBackGetAreaStrainComponents(loadPattern As Integer, ByRef components As List(Of DisplayLoadAssignsAreaObjectsViewModel.eAreaStrainComponent)) As Boolean
    Public Delegate Function CallBackGetAreaSurfacePressureFaces(loadPattern As Integer, ByRef faces As List(Of Integer)) As Boolean
    Public Delegate Function CallBackGetAreaThicknessOverwriteAssignsExist() As Boolean
    Public Delegate Function CallBackGetAreaVehRespCompAssignsExist() As Boolean
    ''' <summary>
    ''' Each takes an Integer and returns a String directly.
    ''' </summary>
    Public Delegate Function CallBackGetAutoHingeASCE4113TableString(autoHingeASCE4113Table As Integer) As String
    Public Delegate Function CallBackGetAutoHingeASCE4117TableString(autoHingeASCE4117Table As Integer) As String
    Public Delegate Function CallBackGetAutoHingeTypeString(autoHingeType As Integer) As String
    Public Delegate Function CallBackGetBridgeMiscParameters(ByRef myBridgeMiscParameters As CSIMDIForm.SAP2000Form.S_BridgeMiscParameters) As Boolean
    Public Delegate Function CallBackGetCableElementLoadAssignsExist(loadPatternIndex As Integer, ByRef spanLoadForce As Boolean, ByRef spanLoadMoment As Boolean, ByRef gravity As Boolean, ByRef temperature As Boolean, ByRef deformation As Boolean, ByRef targetForce As Boolean, ByRef strain As Boolean) As Boolean
    Public Delegate Function CallBackGetCableLineMassAssignsExist() As Boolean
    Public Delegate Function CallBackGetCableLoadAssignsExist(loadPatternIndex As Integer, ByRef spanLoadForce As Boolean, ByRef spanLoadMoment As Boolean, ByRef gravity As Boolean, ByRef temperature As Boolean, ByRef deformation As Boolean, ByRef targetForce As Boolean, ByRef strain As Boolean) As Boolean
    Public Delegate Function CallBackGetCableMaterialOverwriteAssignsExist() As Boolean
    Public Delegate Function CallBackGetCableMaterialTemperatureAssignsExist() As Boolean
    Public Delegate Function CallBackGetCableObjectsExist() As Boolean
    Public Delegate Function CallBackGetCablePropertyModifierAssignsExist() As Boolean
    Public Delegate Function CallBackGetCableProps(ByRef myNumberCableProps As Integer, ByRef myCableProp As CSIMDIForm.SAP2000Form.CABLEPROPERTYARRAY()) As Boolean
    Public Delegate Function CallBackGetCableVehRespCompAssignsExist() As Boolean
    ''' <summary>
    ''' Both take the type and index from GetCaseOrCombo and answer through a ByRef value.
    ''' </summary>
    Public Delegate Function CallBackGetCaseComboCanBeAnimated(responseCaseType As Integer, caseComboIndex As Integer, ByRef value As Boolean) As Boolean
    Public Delegate Function CallBackGetCaseComboCanDisplayHingeResults(responseCaseType As Integer, caseComboIndex As Integer, ByRef value As Boolean) As Boolean
    ''' <summary>
    ''' Name in, index and type out, both by reference.
    ''' </summary>
    Public Delegate Function CallBackGetCaseOrCombo(caseComboName As String, ByRef caseComboIndex As Integer, ByRef responseCaseType As Integer) As Boolean
    Public Delegate Function CallBackGetCombos(ByRef myNumberCombos As Integer, ByRef myCombo As CSIMDIForm.SAP2000Form.COMBOARRAY()) As Boolean
    Public Delegate Function CallBackGetConstraintEs(ByRef myNumberConstraintEs As Integer, ByRef myConstraintE As CSIMDIForm.SAP2000Form.CONSTRAINTARRAY()) As Boolean
    Public Delegate Function CallBackGetConstraints(ByRef myNumberConstraints As Integer, ByRef myConstraint As CSIMDIForm.SAP2000Form.CONSTRAINTARRAY()) As Boolean
    Public Delegate Function CallBackGetCoordSystems(ByRef myNumberCoordSystems As Integer, ByRef myCoordSystem As CSIMDIForm.SAP2000Form.COORDSYSTEMARRAY()) As Boolean
    Public Delegate Function CallBackGetCurrentDisplayAsolidStresses(ByRef caseComboName As String, ByRef isPhaseAngle As Boolean, ByRef phaseAngle As Double, ByRef multivalueType As ViewModelBaseDisplayWithCaseComboSelection.eMultiValueType, ByRef oneStepNumber As Integer, ByRef isAutoContourRange As Boolean, ByRef contourMin As Double, ByRef contourMax As Double, ByRef stressAveragingType As DisplayAsolidStressesViewModel.eStressAveraging, ByRef showDeformedShape As Boolean, ByRef showContinuousContours As Boolean, ByRef componentStress As DisplayAsolidStressesViewModel.eComponentStress) As Boolean
    Public Delegate Function CallBackGetCurrentDisplayConcreteShellDesignResults(ByRef caseComboName As String, ByRef isPhaseAngle As Boolean, ByRef phaseAngle As Double, ByRef multivalueType As ViewModelBaseDisplayWithCaseComboSelection.eMultiValueType, ByRef oneStepNumber As Integer, ByRef isAutoContourRange As Boolean, ByRef contourMin As Double, ByRef contourMax As Double, ByRef averagingType As DisplayConcreteShellDesignResultsViewModel.eAveraging, ByRef showDeformedShape As Boolean, ByRef showContinuousContours As Boolean, ByRef componentConcreteDesign As DisplayConcreteShellDesignResultsViewModel.eComponentConcreteDesign, ByRef face As DisplayConcreteShellDesignResultsViewModel.eFace, ByRef direction As DisplayConcreteShellDesignResultsViewModel.eDirection) As Boolean
    ''' <summary>
    ''' Twenty-five ByRef parameters. There is no timeHistoryDisplayType here, so a caller
    ''' rebuilding a Display call must supply it separately.
    ''' </summary>
    Public Delegate Function CallBackGetCurrentDisplayDeformedShape(ByRef caseComboName As String, ByRef isPhaseAngle As Boolean, ByRef phaseAngle As Double, ByRef multivalueType As ViewModelBaseDisplayWithCaseComboSelection.eMultiValueType, ByRef oneStepNumber As Integer, ByRef scalingType As DisplayDeformedShapeViewModel.eScalingType, ByRef scaleFactor As Double, ByRef isWireShadow As Boolean, ByRef isCubicCurve As Boolean, ByRef drawContoursOnObjects As Boolean, ByRef isContinuousContours As Boolean, ByRef contourComponent As DisplayDeformedShapeViewModel.eContourComponent, ByRef isAutoContourRange As Boolean, ByRef contourMin As Double, ByRef contourMax As Double, ByRef animationType As Integer, ByRef animationIsSingleStepPositiveOnly As Boolean, ByRef animationSingleStepIncrementType As Integer, ByRef animationStartStep As Integer, ByRef animationEndStep As Integer, ByRef animationStepIncrement As Integer, ByRef animationStartTime As Double, ByRef animationEndTime As Double, ByRef animationTimeIncrement As Double, ByRef hingeStateColoredDotsType As DisplayDeformedShapeViewModel.eHingeStateColoredDotsType) As Boolean
    Public Delegate Function CallBackGetCurrentDisplayDeformedShapeScaleFactor(ByRef scaleFactor As Double) As Boolean
    Public Delegate Function CallBackGetCurrentDisplayFrameForces(ByRef caseComboName As String, ByRef isPhaseAngle As Boolean, ByRef phaseAngle As Double, ByRef multivalueType As ViewModelBaseDisplayWithCaseComboSelection.eMultiValueType, ByRef oneStepNumber As Integer, ByRef displayType As DisplayFrameForcesStressesViewModel.eDisplayType, ByRef componentForce As DisplayFrameForcesStressesViewModel.eComponentForce, ByRef componentStress As DisplayFrameForcesStressesViewModel.eComponentStress, ByRef stressPoint As DisplayFrameForcesStressesViewModel.eStressPoint, ByRef plotType As DisplayFrameForcesStressesViewModel.ePlotType, ByRef scalingType As DisplayFrameForcesStressesViewModel.eScalingType, ByRef scaleFactor As Double, ByRef diagramOption As DisplayFrameForcesStressesViewModel.eDiagramOption, ByRef isAutoContourRange As Boolean, ByRef contourMin As Double, ByRef contourMax As Double) As Boolean
    Public Delegate Function CallBackGetCurrentDisplayJointReactions(ByRef caseComboName As String, ByRef isPhaseAngle As Boolean, ByRef phaseAngle As Double, ByRef multivalueType As ViewModelBaseDisplayWithCaseComboSelection.eMultiValueType, ByRef oneStepNumber As Integer, ByRef displayType As DisplayJointReactionsViewModel.eDisplayType) As Boolean
    Public Delegate Function CallBackGetCurrentDisplayLinkForces(ByRef caseComboName As String, ByRef isPhaseAngle As Boolean, ByRef phaseAngle As Double, ByRef multivalueType As ViewModelBaseDisplayWithCaseComboSelection.eMultiValueType, ByRef oneStepNumber As Integer, ByRef componentForce As DisplayLinkForcesViewModel.eComponentForce, ByRef scalingType As DisplayLinkForcesViewModel.eScalingType, ByRef scaleFactor As Double, ByRef diagramOption As DisplayLinkForcesViewModel.eDiagramOption) As Boolean
    Public Delegate Function CallBackGetCurrentDisplayMemberRating(ByRef RequestName As String, ByRef showValuesBelow As Boolean, ByRef LimitValue As Double, ByRef SelectFrames As Boolean) As Boolean
    Public Delegate Function CallBackGetCurrentDisplayPlaneStresses(ByRef caseComboName As String, ByRef isPhaseAngle As Boolean, ByRef phaseAngle As Double, ByRef multivalueType As ViewModelBaseDisplayWithCaseComboSelection.eMultiValueType, ByRef oneStepNumber As Integer, ByRef isAutoContourRange As Boolean, ByRef contourMin As Double, ByRef contourMax As Double, ByRef stressAveragingType As DisplayPlaneStressesViewModel.eStressAveraging, ByRef showDeformedShape As Boolean, ByRef showContinuousContours As Boolean, ByRef componentStress As DisplayPlaneStressesViewModel.eComponentStress) As Boolean
    Public Delegate Function CallBackGetCurrentDisplayShellStresses(ByRef caseComboName As String, ByRef isPhaseAngle As Boolean, ByRef phaseAngle As Double, ByRef multivalueType As ViewModelBaseDisplayWithCaseComboSelection.eMultiValueType, ByRef oneStepNumber As Integer, ByRef isAutoContourRange As Boolean, ByRef contourMin As Double, ByRef contourMax As Double, ByRef stressAveragingType As DisplayShellStressesViewModel.eStressAveraging, ByRef showDeformedShape As Boolean, ByRef showContinuousContours As Boolean, ByRef displayType As DisplayShellStressesViewModel.eDisplayType, ByRef componentResultantForce As DisplayShellStressesViewModel.eComponentResultantForce, ByRef componentStress As DisplayShellStressesViewModel.eComponentStress, ByRef componentStrain As DisplayShellStressesViewModel.eComponentStrain, ByRef componentConcreteDesign As DisplayShellStressesViewModel.eComponentConcreteDesign, ByRef showFMaxAndFMinAsArrows As Boolean, ByRef showSMaxAndSMinAsArrows As Boolean, ByRef showEMaxAndEMinAsArrows As Boolean, ByRef normalizeStressesByMaterialStrength As Boolean, ByRef outputType As DisplayShellStressesViewModel.eOutputType, ByRef shellLayerDisplayType As DisplayShellStressesViewModel.eShellLayerDisplayType, ByRef shellLayerSectionPropertyName As String, ByRef shellLayerName As String, ByRef shellLayerThicknessLocation As String, ByRef shellLayerOnlyName As String, ByRef shellLayerOnlyThicknessLocation As String) As Boolean
    Public Delegate Function CallBackGetCurrentDisplaySoilPressure(ByRef caseComboName As String, ByRef isPhaseAngle As Boolean, ByRef phaseAngle As Double, ByRef multivalueType As ViewModelBaseDisplayWithCaseComboSelection.eMultiValueType, ByRef oneStepNumber As Integer, ByRef isAutoContourRange As Boolean, ByRef contourMin As Double, ByRef contourMax As Double, ByRef isShowDeformedShape As Boolean, ByRef isShowContinuousContours As Boolean) As Boolean
    Public Delegate Function CallBackGetCurrentDisplaySolidStresses(ByRef caseComboName As String, ByRef isPhaseAngle As Boolean, ByRef phaseAngle As Double, ByRef multivalueType As ViewModelBaseDisplayWithCaseComboSelection.eMultiValueType, ByRef oneStepNumber As Integer, ByRef isAutoContourRange As Boolean, ByRef contourMin As Double, ByRef contourMax As Double, ByRef stressAveragingType As DisplaySolidStressesViewModel.eStressAveraging, ByRef showDeformedShape As Boolean, ByRef showContinuousContours As Boolean, ByRef componentType As DisplaySolidStressesViewModel.eComponentType, ByRef componentStress As DisplaySolidStressesViewModel.eComponentStress, ByRef showSMaxAndSMidAndSMinAsArrows As Boolean, ByRef componentStrain As DisplaySolidStressesViewModel.eComponentStrain, ByRef showEMaxAndEMidAndEMinAsArrows As Boolean) As Boolean
    Public Delegate Function CallBackGetCurrentDisplayVirtualWork(ByRef forceCaseName As String, ByRef displCaseName As String, ByRef valueType As DisplayVirtualWorkViewModel.eValueType, ByRef showValues As Boolean) As Boolean
    ''' <summary>
    ''' Mirrors Set2DView by reference.
    ''' </summary>
    Public Delegate Function CallBackGetCurrentWindow2DViewSettings(ByRef plane As Set2DViewViewModel.ePlane, ByRef coordinate As Double, ByRef viewFront As Boolean) As Boolean
    ''' <summary>
    ''' Mirrors Set3DView by reference.
    ''' </summary>
    Public Delegate Function CallBackGetCurrentWindow3DViewSettings(ByRef planAngle As Double, ByRef elevationAngle As Double, ByRef apertureAngle As Double) As Boolean
    ''' <summary>
    ''' Eight ByRef values. SetLimits takes these plus applyToAllWindows.
    ''' </summary>
    Public Delegate Function CallBackGetCurrentWindowLimitsSettings(ByRef xMax As Double, ByRef yMax As Double, ByRef zMax As Double, ByRef xMin As Double, ByRef yMin As Double, ByRef zMin As Double, ByRef ignoreCurrentSettings As Boolean, ByRef plane As SetLimitsViewModel.ePlane) As Boolean
    Public Delegate Function CallBackGetDefaultHinge(ByRef oneDefaultHinge As CSIMDIForm.SAP2000Form.S_Hinge) As Boolean
    Public Delegate Function CallBackGetDesignRequests(ByRef myNumberDesignRequests As Integer, ByRef myDesignRequest As CSIMDIForm.SAP2000Form.DesignRequestTYP()) As Boolean
    ''' <summary>
    ''' The ByRef array and the found flag come back together.
    ''' </summary>
    Public Delegate Function CallBackGetEdgeReleaseOnSelectedAreaObject(ByRef edgeRelease As CSIMDIForm.SAP2000Form.S_ShellEdgeRelease(), ByRef found As Boolean) As Boolean
    ''' <summary>
    ''' Element frame check: nine flags, without wave and wind.
    ''' </summary>
    Public Delegate Function CallBackGetFrameElementLoadAssignsExist(loadPatternIndex As Integer, ByRef spanLoadForce As Boolean, ByRef spanLoadMoment As Boolean, ByRef gravity As Boolean, ByRef temperature As Boolean, ByRef temperatureGradient22 As Boolean, ByRef temperatureGradient33 As Boolean, ByRef deformation As Boolean, ByRef targetForce As Boolean, ByRef strain As Boolean) As Boolean
    Public Delegate Function CallBackGetFrameFireproofingAssignsExist() As Boolean
    Public Delegate Function CallBackGetFrameHingeAssignDimed() As Boolean
    Public Delegate Function CallBackGetFrameHingeAssignFromFormForClean(ByRef frameHingeAssignment As CSIMDIForm.SAP2000Form.S_FrameHingeAssign) As Boolean
    Public Delegate Function CallBackGetFrameHingeAssignsExist() As Boolean
    Public Delegate Function CallBackGetFrameLineMassAssignsExist() As Boolean
    Public Delegate Function CallBackGetFrameLineSpringAssignsExist() As Boolean
    ''' <summary>
    ''' Object frame check: eleven flags, including spanWaveLoad and openStructureWind.
    ''' </summary>
    Public Delegate Function CallBackGetFrameLoadAssignsExist(loadPatternIndex As Integer, ByRef spanLoadForce As Boolean, ByRef spanLoadMoment As Boolean, ByRef gravity As Boolean, ByRef temperature As Boolean, ByRef temperatureGradient22 As Boolean, ByRef temperatureGradient33 As Boolean, ByRef deformation As Boolean, ByRef targetForce As Boolean, ByRef strain As Boolean, ByRef spanWaveLoad As Boolean, ByRef openStructureWind As Boolean) As Boolean
    Public Delegate Function CallBackGetFrameMaterialOverwriteAssignsExist() As Boolean
    Public Delegate Function CallBackGetFrameMaterialTemperatureAssignsExist() As Boolean
    Public Delegate Function CallBackGetFrameObjectsExist() As Boolean
    Public Delegate Function CallBackGetFramePDeltaForceAssignsExist() As Boolean
    Public Delegate Function CallBackGetFramePropertyFModifierEAssignsExist() As Boolean
    Public Delegate Function CallBackGetFramePropertyModifierAssignsExist() As Boolean
    Public Delegate Function CallBackGetFrameRebarRatioForCreepAssignsExist() As Boolean
    Public Delegate Function CallBackGetFrameReleasesPartialFixityAssignsExist() As Boolean
    ''' <summary>
    ''' The list element enum belongs to DisplayLoadAssignsFrameObjectsViewModel.
    ''' </summary>
    Public Delegate Function CallBackGetFrameStrainComponents(loadPattern As Integer, ByRef components As List(Of DisplayLoadAssignsFrameObjectsViewModel.eFrameStrainComponent)) As Boolean
    Public Delegate Function CallBackGetFrameTensionCompressionLimitAssignsExist() As Boolean
    Public Delegate Function CallBackGetFrameVehRespCompAssignsExist() As Boolean
    Public Delegate Function CallBackGetGroups(ByRef myNumberGroups As Integer, ByRef myGroup As CSIMDIForm.SAP2000Form.GROUPARRAY()) As Boolean
    Public Delegate Function CallBackGetHingeProps(ByRef myNumberHingeProps As Integer, ByRef myHingeProp As CSIMDIForm.SAP2000Form.S_HingeProp()) As Boolean
    Public Delegate Function CallBackGetHingeTypeString(hingePropIndex As Integer) As String
    ''' <summary>
    ''' Takes two Strings and an Integer and returns an Integer directly.
    ''' </summary>
    Public Delegate Function CallBackGetIndex(arrayName As String, num As Integer, xName As String) As Integer
    Public Delegate Function CallBackGetInitializedLayoutLine(ByRef oneLayoutLine As CSIMDIForm.SAP2000Form.S_BridgeLayout) As Boolean
    Public Delegate Function CallBackGetInitializedSolidProp(ByRef oneSolidProp As CSIMDIForm.SAP2000Form.SOLIDPROPERTYARRAY) As Boolean
    ''' <summary>
    ''' Takes a load pattern and answers through a ByRef value.
    ''' </summary>
    Public Delegate Function CallBackGetIsAutoQuakeOrWindLoad(loadPatternIndex As Integer, ByRef value As Boolean) As Boolean
    Public Delegate Function CallBackGetJointConstraintAssignsExist() As Boolean
    Public Delegate Function CallBackGetJointElementLoadAssignsExist(loadPatternIndex As Integer, ByRef force As Boolean, ByRef displacement As Boolean) As Boolean
    Public Delegate Function CallBackGetJointLoadAssignsExist(loadPatternIndex As Integer, ByRef force As Boolean, ByRef displacement As Boolean) As Boolean
    Public Delegate Function CallBackGetJointMassAssignsExist() As Boolean
    Public Delegate Function CallBackGetJointPanelZoneAssignsExist() As Boolean
    Public Delegate Function CallBackGetJointPatternAssignsExist() As Boolean
    Public Delegate Function CallBackGetJointPatternEs(ByRef myNumberPatternEs As Integer, ByRef myPatternE As CSIMDIForm.SAP2000Form.PATTERNARRAY()) As Boolean
    Public Delegate Function CallBackGetJointPatterns(ByRef myNumberPatterns As Integer, ByRef myPattern As CSIMDIForm.SAP2000Form.PATTERNARRAY()) As Boolean
    Public Delegate Function CallBackGetJointRestraintAssignsExist() As Boolean
    Public Delegate Function CallBackGetJointSpringAssignsExist() As Boolean
    Public Delegate Function CallBackGetJointVehRespCompAssignsExist() As Boolean
    Public Delegate Function CallBackGetLayoutLines(ByRef myNumberLayoutLines As Integer, ByRef myLayoutLine As CSIMDIForm.SAP2000Form.S_BridgeLayout()) As Boolean
    ''' <summary>
    ''' Three ByRef flags, one per axis.
    ''' </summary>
    Public Delegate Function CallBackGetLimitsXAllYAllZAll(ByRef xAll As Boolean, ByRef yAll As Boolean, ByRef zAll As Boolean) As Boolean
    Public Delegate Function CallBackGetLineObjects(ByRef myNumberLineObjects As Integer, ByRef myLineObject As CSIMDIForm.SAP2000Form.S_LINEOBJECTS()) As Boolean
    Public Delegate Function CallBackGetLinkDamperBilinearPropertyAssignsExist() As Boolean
    Public Delegate Function CallBackGetLinkDamperExponentialPropertyAssignsExist() As Boolean
    Public Delegate Function CallBackGetLinkDamperFrictionSpringPropertyAssignsExist() As Boolean
    Public Delegate Function CallBackGetLinkElementLoadAssignsExist(loadPatternIndex As Integer, ByRef gravity As Boolean, ByRef deformation As Boolean, ByRef targetForce As Boolean) As Boolean
    Public Delegate Function CallBackGetLinkFrictionIsolatorPropertyAssignsExist() As Boolean
    Public Delegate Function CallBackGetLinkGapPropertyAssignsExist() As Boolean
    Public Delegate Function CallBackGetLinkHighDampingRubberIsolatorPropertyAssignsExist() As Boolean
    Public Delegate Function CallBackGetLinkHookPropertyAssignsExist() As Boolean
    Public Delegate Function CallBackGetLinkLinearPropertyAssignsExist() As Boolean
    Public Delegate Function CallBackGetLinkLoadAssignsExist(loadPatternIndex As Integer, ByRef gravity As Boolean, ByRef deformation As Boolean, ByRef targetForce As Boolean) As Boolean
    Public Delegate Function CallBackGetLinkMultilinearElasticPropertyAssignsExist() As Boolean
    Public Delegate Function CallBackGetLinkMultilinearPlasticPropertyAssignsExist() As Boolean
    Public Delegate Function CallBackGetLinkNonePropertyAssignsExist() As Boolean
    Public Delegate Function CallBackGetLinkObjectsExist() As Boolean
    Public Delegate Function CallBackGetLinkObjectsOrLinkElementsExist() As Boolean
    Public Delegate Function CallBackGetLinkPlasticWenPropertyAssignsExist() As Boolean
    Public Delegate Function CallBackGetLinkRubberIsolatorPropertyAssignsExist() As Boolean
    Public Delegate Function CallBackGetLinkSingleJointPropertyAssignsExist() As Boolean
    Public Delegate Function CallBackGetLinkTCFrictionIsolatorPropertyAssignsExist() As Boolean
    Public Delegate Function CallBackGetLinkTriplePendulumIsolatorPropertyAssignsExist() As Boolean
    Public Delegate Function CallBackGetLinkTwoJointPropertyAssignsExist() As Boolean
    Public Delegate Function CallBackGetLinkVehRespCompAssignsExist() As Boolean
    Public Delegate Function CallBackGetLoadPatternEs(ByRef myNumberLoadPatternEs As Integer, ByRef myLoadPatternE As CSIMDIForm.SAP2000Form.LOADPATTERNARRAY()) As Boolean
    Public Delegate Function CallBackGetLoadPatterns(ByRef myNumberLoadPatterns As Integer, ByRef myLoadPattern As CSIMDIForm.SAP2000Form.LOADPATTERNARRAY()) As Boolean
    Public Delegate Function CallBackGetMaterials(ByRef myNumberMaterials As Integer, ByRef myMaterial As CSIMDIForm.SAP2000Form.S_Material()) As Boolean
    ''' <summary>
    ''' Reports the maximum through a ByRef Integer.
    ''' </summary>
    Public Delegate Function CallBackGetMaximumNumberOfAreaObjectPoints(ByRef maxPoints As Integer) As Boolean
    Public Delegate Function CallBackGetNLLinkFDProps(ByRef myNumberNLLinkFDProps As Integer, ByRef myNLLinkFDProp As CSIMDIForm.SAP2000Form.NLLINKFDPROPARRAY()) As Boolean
    Public Delegate Function CallBackGetNLLinkObjects(ByRef myNumberNLLinkObjects As Integer, ByRef myNLLinkObject As CSIMDIForm.SAP2000Form.S_NLLINKOBJECTS()) As Boolean
    Public Delegate Function CallBackGetNLLinkProps(ByRef myNumberNLLinkProps As Integer, ByRef myNLLinkProp As CSIMDIForm.SAP2000Form.NLLINKPROPARRAY()) As Boolean
    ''' <summary>
    ''' Reports the count through a ByRef Integer.
    ''' </summary>
    Public Delegate Function CallBackGetNumberHingesOnAllSelectedFrameObjects(ByRef numberHinges As Integer) As Boolean
    Public Delegate Function CallBackGetPTLoadAssignsToTendonModeledAsElementsExist(loadPatternIndex As Integer, ByRef loadExists As Boolean) As Boolean
    Public Delegate Function CallBackGetPointElements(ByRef myNumberPointElements As Integer, ByRef myPointElement As CSIMDIForm.SAP2000Form.TYPOINTELEMENT()) As Boolean
    Public Delegate Function CallBackGetPointObjects(ByRef myNumberPointObjects As Integer, ByRef myPointObject As CSIMDIForm.SAP2000Form.S_POINTOBJECTS()) As Boolean
    Public Delegate Function CallBackGetPointObjectsExist() As Boolean
    Public Delegate Function CallBackGetPresentCoordSystem(ByRef thePresentCoordSystem As Integer) As Boolean
    Public Delegate Function CallBackGetProgramName(ByRef myProgramName As String) As Boolean
    Public Delegate Function CallBackGetSapResultsReady(ByRef value As Boolean) As Boolean
    Public Delegate Function CallBackGetSections(ByRef myNumberSections As Integer, ByRef mySection As CSIMDIForm.SAP2000Form.SECTIONARRAY()) As Boolean
    ''' <summary>
    ''' All three Integers are ByRef, and the result is a Double returned directly.
    ''' </summary>
    Public Delegate Function CallBackGetShellLayerIntegrationPointLocation(ByRef s As Integer, ByRef Layer As Integer, ByRef pt As Integer) As Double
    Public Delegate Function CallBackGetShellSections(ByRef myNumberShellSections As Integer, ByRef myShellSection As CSIMDIForm.SAP2000Form.SHELLSECTIONARRAY()) As Boolean
    Public Delegate Function CallBackGetShellStressConcreteDesignPossible() As Boolean
    Public Delegate Function CallBackGetSolidAutomaticEdgeConstraintAssignsExist() As Boolean
    Public Delegate Function CallBackGetSolidElementLoadAssignsExist(loadPatternIndex As Integer, ByRef gravity As Boolean, ByRef surfacePressure As Boolean, ByRef porePressure As Boolean, ByRef temperature As Boolean, ByRef strain As Boolean) As Boolean
    Public Delegate Function CallBackGetSolidLoadAssignsExist(loadPatternIndex As Integer, ByRef gravity As Boolean, ByRef surfacePressure As Boolean, ByRef porePressure As Boolean, ByRef temperature As Boolean, ByRef strain As Boolean) As Boolean
    Public Delegate Function CallBackGetSolidMaterialTemperatureAssignsExist() As Boolean
    Public Delegate Function CallBackGetSolidObjects(ByRef myNumberSolidObjects As Integer, ByRef mySolidObject As CSIMDIForm.SAP2000Form.S_SOLIDOBJECTS()) As Boolean
    Public Delegate Function CallBackGetSolidObjectsExist() As Boolean
    Public Delegate Function CallBackGetSolidProps(ByRef myNumberSolidProps As Integer, ByRef mySolidProp As CSIMDIForm.SAP2000Form.SOLIDPROPERTYARRAY()) As Boolean
    Public Delegate Function CallBackGetSolidStrainComponents(loadPattern As Integer, ByRef components As List(Of DisplayLoadAssignsSolidObjectsViewModel.eSolidStrainComponent)) As Boolean
    Public Delegate Function CallBackGetSolidSurfacePressureFaces(loadPattern As Integer, ByRef faces As List(Of Integer)) As Boolean
    Public Delegate Function CallBackGetSolidSurfaceSpringAssignsExist() As Boolean
    Public Delegate Function CallBackGetSolidVehRespCompAssignsExist() As Boolean
    Public Delegate Function CallBackGetSpringEs(ByRef myNumberSpringEs As Integer, ByRef mySpringE As CSIMDIForm.SAP2000Form.TYSpring()) As Boolean
    Public Delegate Function CallBackGetSprings(ByRef myNumberSprings As Integer, ByRef mySpring As CSIMDIForm.SAP2000Form.TYSpring()) As Boolean
    ''' <summary>
    ''' Identifies the case by name and returns a String directly.
    ''' </summary>
    Public Delegate Function CallBackGetStepLabel(caseName As String, caseStep As Integer) As String
    Public Delegate Function CallBackGetStructureLimits(ByRef xMax As Double, ByRef yMax As Double, ByRef zMax As Double, ByRef xMin As Double, ByRef yMin As Double, ByRef zMin As Double) As Boolean
    Public Delegate Function CallBackGetTendonElementLoadAssignsExist(loadPatternIndex As Integer, ByRef gravity As Boolean, ByRef temperature As Boolean, ByRef deformation As Boolean, ByRef strain As Boolean) As Boolean
    ''' <summary>
    ''' The object form opens with a tendonLoad flag that the element form lacks.
    ''' </summary>
    Public Delegate Function CallBackGetTendonLoadAssignsExist(loadPatternIndex As Integer, ByRef tendonLoad As Boolean, ByRef gravity As Boolean, ByRef temperature As Boolean, ByRef deformation As Boolean, ByRef strain As Boolean) As Boolean
    Public Delegate Function CallBackGetTendonMaterialTemperatureAssignsExist() As Boolean
    Public Delegate Function CallBackGetTendonObjectsExist() As Boolean
    Public Delegate Function CallBackGetTendonObjectsModeledAsElementsExist() As Boolean
    Public Delegate Function CallBackGetTendonProps(ByRef myNumberTendonProps As Integer, ByRef myTendonProp As CSIMDIForm.SAP2000Form.TENDONPROPERTYARRAY()) As Boolean
    Public Delegate Function CallBackGetTendonTensionCompressionLimitAssignsExist() As Boolean
    Public Delegate Function CallBackGetTendonVehRespCompAssignsExist() As Boolean
    ''' <summary>
    ''' Takes two Strings and returns a String directly.
    ''' </summary>
    Public Delegate Function CallBackGetTranslation(text As String, node As String) As String
    ''' <summary>
    ''' Forty-one ByRef parameters: thirty per-type Booleans, nine general Booleans and two view
    ''' enums.
    ''' </summary>
    Public Delegate Function CallBackGetViewMenuDisplayOptionsFromCurrentWindow(ByRef jointLabels As Boolean, ByRef jointRestraints As Boolean, ByRef jointSprings As Boolean, ByRef jointLocalAxes As Boolean, ByRef jointInvisible As Boolean, ByRef jointNotInView As Boolean, ByRef frameLabels As Boolean, ByRef frameSections As Boolean, ByRef frameReleases As Boolean, ByRef frameLocalAxes As Boolean, ByRef frameNotInView As Boolean, ByRef cableLabels As Boolean, ByRef cableSections As Boolean, ByRef cableNotInView As Boolean, ByRef tendonLabels As Boolean, ByRef tendonSections As Boolean, ByRef tendonLocalAxes As Boolean, ByRef tendonNotInView As Boolean, ByRef areaLabels As Boolean, ByRef areaSections As Boolean, ByRef areaLocalAxes As Boolean, ByRef areaNotInView As Boolean, ByRef solidLabels As Boolean, ByRef solidSections As Boolean, ByRef solidLocalAxes As Boolean, ByRef solidNotInView As Boolean, ByRef linkLabels As Boolean, ByRef linkSections As Boolean, ByRef linkLocalAxes As Boolean, ByRef linkNotInView As Boolean, ByRef shrinkObjects As Boolean, ByRef fillObjects As Boolean, ByRef showEdges As Boolean, ByRef showReferenceLines As Boolean, ByRef showBoundingBoxes As Boolean, ByRef extrudeThickness As Boolean, ByRef ShowAnalysisModel As Boolean, ByRef ShowJointsOnlyForObjectsInView As Boolean, ByRef showGuideStructure As Boolean, ByRef viewByColorsOf As DisplayOptionsViewModel.eViewByColorsOf, ByRef viewType As DisplayOptionsViewModel.eViewType) As Boolean
    Public Delegate Function CallBackGetWaveLoadNumberOfCrestPositions(loadPatternIndex As Integer, ByRef numberCrestPositions As Integer) As Boolean
    ''' <summary>
    ''' Three angles go in by value. Scale bounds and ten arrays come out by reference.
    ''' </summary>
    Public Delegate Function CallBackInitializeSet3DViewDrawing(planAngle As Double, elevationAngle As Double, apertureAngle As Double, ByRef xScaleMin As Double, ByRef yScaleMin As Double, ByRef xScaleMax As Double, ByRef yScaleMax As Double, ByRef IC As Integer(), ByRef JC As Integer(), ByRef KC As Integer(), ByRef LC As Integer(), ByRef FColor As String(), ByRef X3D As Double(), ByRef Y3D As Double(), ByRef Ct As Double(), ByRef St As Double()) As Boolean
    Public Delegate Function CallBackIsCurrentDisplayAsolidStresses() As Boolean
    Public Delegate Function CallBackIsCurrentDisplayConcreteShellDesignResults() As Boolean
    Public Delegate Function CallBackIsCurrentDisplayDeformedShape() As Boolean
    Public Delegate Function CallBackIsCurrentDisplayFrameForces() As Boolean
    Public Delegate Function CallBackIsCurrentDisplayJointReactions() As Boolean
    Public Delegate Function CallBackIsCurrentDisplayLinkForces() As Boolean
    Public Delegate Function CallBackIsCurrentDisplayMemberRating() As Boolean
    Public Delegate Function CallBackIsCurrentDisplayPlaneStresses() As Boolean
    Public Delegate Function CallBackIsCurrentDisplayShellStresses() As Boolean
    Public Delegate Function CallBackIsCurrentDisplaySoilPressure() As Boolean
    Public Delegate Function CallBackIsCurrentDisplaySolidStresses() As Boolean
    Public Delegate Function CallBackIsCurrentDisplayVirtualWork() As Boolean
    ''' <summary>
    ''' Both Exists slots report through a ByRef flag.
    ''' </summary>
    Public Delegate Function CallBackNamedSetMemberRatingExists(ByRef namedSetExists As Boolean) As Boolean
    Public Delegate Function CallBackNamedSetVirtualWorkExists(ByRef namedSetExists As Boolean) As Boolean
    ''' <summary>
    ''' Mirrors the member-rating display parameters exactly.
    ''' </summary>
    Public Delegate Function CallBackSaveNamedSetMemberRating(RequestName As String, showValuesBelow As Boolean, LimitValue As Double, SelectFrames As Boolean) As Boolean
    ''' <summary>
    ''' Mirrors the virtual-work display parameters exactly.
    ''' </summary>
    Public Delegate Function CallBackSaveNamedSetVirtualWork(forceCaseName As String, displCaseName As String, valueType As DisplayVirtualWorkViewModel.eValueType, showValues As Boolean) As Boolean
    ''' <summary>
    ''' A name list plus isDeselect, like the property and group selection slots.
    ''' </summary>
    Public Delegate Function CallBackSelectByAssignmentJointConstraint(itemNameList As List(Of String), isDeselect As Boolean) As Boolean
    ''' <summary>
    ''' Fourteen parameters: a coordinate system name, six restraint flags, six include flags and
    ''' isDeselect.
    ''' </summary>
    Public Delegate Function CallBackSelectByAssignmentJointSupport(cSysName As String, u1 As Boolean, u2 As Boolean, u3 As Boolean, r1 As Boolean, r2 As Boolean, r3 As Boolean, includeRestraints As Boolean, includeJointSprings As Boolean, includeLineSprings As Boolean, includeAreaSprings As Boolean, includeSolidSprings As Boolean, includeLinks As Boolean, isDeselect As Boolean) As Boolean
    Public Delegate Function CallBackSelectByGroup(itemNameList As List(Of String), isDeselect As Boolean) As Boolean
    ''' <summary>
    ''' A single label, a range and a list are all passed, and selectType picks among them.
    ''' </summary>
    Public Delegate Function CallBackSelectByLabels(selectType As Integer, objectType As Integer, singleObjectLabel As String, startLabel As String, endLabel As String, increment As Integer, multipleObjectList As List(Of String), isDeselect As Boolean) As Boolean
    Public Delegate Function CallBackSelectByPropertyAreaSection(propertyNameList As List(Of String), isDeselect As Boolean) As Boolean
    Public Delegate Function CallBackSelectByPropertyCableSection(propertyNameList As List(Of String), isDeselect As Boolean) As Boolean
    Public Delegate Function CallBackSelectByPropertyFDLinkSection(propertyNameList As List(Of String), isDeselect As Boolean) As Boolean
    Public Delegate Function CallBackSelectByPropertyFrameSection(propertyNameList As List(Of String), isDeselect As Boolean) As Boolean
    Public Delegate Function CallBackSelectByPropertyLinkSection(propertyNameList As List(Of String), isDeselect As Boolean) As Boolean
    Public Delegate Function CallBackSelectByPropertyMaterialSection(propertyNameList As List(Of String), isDeselect As Boolean) As Boolean
    Public Delegate Function CallBackSelectByPropertySolidSection(propertyNameList As List(Of String), isDeselect As Boolean) As Boolean
    Public Delegate Function CallBackSelectByPropertyTendonSection(propertyNameList As List(Of String), isDeselect As Boolean) As Boolean
    ''' <summary>
    ''' Twenty-eight parameters: six per axis, including two operator Strings.
    ''' </summary>
    Public Delegate Function CallBackSelectCoordinateRange(coordSystem As String, insideType As Integer, isPoint As Boolean, isFrame As Boolean, isCable As Boolean, isTendon As Boolean, isArea As Boolean, isSolid As Boolean, isLink As Boolean, xOption As Integer, xOperator1 As String, xOperator2 As String, xValue1 As Double, xValue2 As Double, xTolerance As Double, yOption As Integer, yOperator1 As String, yOperator2 As String, yValue1 As Double, yValue2 As Double, yTolerance As Double, zOption As Integer, zOperator1 As String, zOperator2 As String, zValue1 As Double, zValue2 As Double, zTolerance As Double, isDeselect As Boolean) As Boolean
    Public Delegate Function CallBackSelectGroupNames() As Boolean
    Public Delegate Function CallBackSelectGroupNamesForDisplayOptionColors() As Boolean
    ''' <summary>
    ''' Fourteen parameters, including two name lists.
    ''' </summary>
    Public Delegate Function CallBackSelectLinesParallelToCoordinateAxes(parallelOption As Integer, lineCompareOption As Integer, toleranceOption As Integer, userAngle As Double, cSysName As String, xAxis As Boolean, yAxis As Boolean, zAxis As Boolean, xyPlane As Boolean, xzPlane As Boolean, yzPlane As Boolean, selectedLineObjects As List(Of String), selectedAreaObjects As List(Of String), isDeselect As Boolean) As Boolean
    Public Delegate Function CallBackSet2DView(plane As Set2DViewViewModel.ePlane, coordinate As Double, viewFront As Boolean) As Boolean
    Public Delegate Function CallBackSet3DView(planAngle As Double, elevationAngle As Double, apertureAngle As Double) As Boolean
    Public Delegate Function CallBackSetBridgeMiscParameters(ByRef myBridgeMiscParameters As CSIMDIForm.SAP2000Form.S_BridgeMiscParameters) As Boolean
    Public Delegate Function CallBackSetCableProps(ByRef myNumberCableProps As Integer, ByRef myCableProp As CSIMDIForm.SAP2000Form.CABLEPROPERTYARRAY()) As Boolean
    Public Delegate Function CallBackSetFrameHingeAssignFromFormForClean(ByRef frameHingeAssignment As CSIMDIForm.SAP2000Form.S_FrameHingeAssign) As Boolean
    Public Delegate Function CallBackSetLayoutLines(ByRef myNumberLayoutLines As Integer, ByRef myLayoutLine As CSIMDIForm.SAP2000Form.S_BridgeLayout()) As Boolean
    ''' <summary>
    ''' Nine parameters, ending with applyToAllWindows.
    ''' </summary>
    Public Delegate Function CallBackSetLimits(xMax As Double, yMax As Double, zMax As Double, xMin As Double, yMin As Double, zMin As Double, ignoreCurrentSettings As Boolean, plane As SetLimitsViewModel.ePlane, applyToAllWindows As Boolean) As Boolean
    Public Delegate Function CallBackSetMaterials(ByRef myNumberMaterials As Integer, ByRef myMaterial As CSIMDIForm.SAP2000Form.S_Material()) As Boolean
    Public Delegate Function CallBackSetNLLinkFDProps(ByRef myNumberNLLinkFDProps As Integer, ByRef myNLLinkFDProp As CSIMDIForm.SAP2000Form.NLLINKFDPROPARRAY()) As Boolean
    Public Delegate Function CallBackSetNLLinkProps(ByRef myNumberNLLinkProps As Integer, ByRef myNLLinkProp As CSIMDIForm.SAP2000Form.NLLINKPROPARRAY()) As Boolean
    Public Delegate Function CallBackSetSections(ByRef myNumberSections As Integer, ByRef mySection As CSIMDIForm.SAP2000Form.SECTIONARRAY()) As Boolean
    Public Delegate Function CallBackSetShellSections(ByRef myNumberShellSections As Integer, ByRef myShellSection As CSIMDIForm.SAP2000Form.SHELLSECTIONARRAY()) As Boolean
    Public Delegate Function CallBackSetSolidProps(ByRef myNumberSolidProps As Integer, ByRef mySolidProp As CSIMDIForm.SAP2000Form.SOLIDPROPERTYARRAY()) As Boolean
    Public Delegate Function CallBackSetTendonProps(ByRef myNumberTendonProps As Integer, ByRef myTendonProp As CSIMDIForm.SAP2000Form.TENDONPROPERTYARRAY()) As Boolean
    ''' <summary>
    ''' Takes a Windows Forms Cursor directly.
    ''' </summary>
    Public Delegate Function CallBackSetTheScreenMousePointer(cursorType As System.Windows.Forms.Cursor) As Boolean
    ''' <summary>
    ''' Forty-two parameters: the getter's forty-one plus applyToAllWindows.
    ''' </summary>
    Public Delegate Function CallBackSetViewMenuDisplayOptions(jointLabels As Boolean, jointRestraints As Boolean, jointSprings As Boolean, jointLocalAxes As Boolean, jointInvisible As Boolean, jointNotInView As Boolean, frameLabels As Boolean, frameSections As Boolean, frameReleases As Boolean, frameLocalAxes As Boolean, frameNotInView As Boolean, cableLabels As Boolean, cableSections As Boolean, cableNotInView As Boolean, tendonLabels As Boolean, tendonSections As Boolean, tendonLocalAxes As Boolean, tendonNotInView As Boolean, areaLabels As Boolean, areaSections As Boolean, areaLocalAxes As Boolean, areaNotInView As Boolean, solidLabels As Boolean, solidSections As Boolean, solidLocalAxes As Boolean, solidNotInView As Boolean, linkLabels As Boolean, linkSections As Boolean, linkLocalAxes As Boolean, linkNotInView As Boolean, shrinkObjects As Boolean, fillObjects As Boolean, showEdges As Boolean, showReferenceLines As Boolean, showBoundingBoxes As Boolean, extrudeThickness As Boolean, ShowAnalysisModel As Boolean, ShowJointsOnlyForObjectsInView As Boolean, showGuideStructure As Boolean, viewByColorsOf As DisplayOptionsViewModel.eViewByColorsOf, viewType As DisplayOptionsViewModel.eViewType, applyToAllWindows As Boolean) As Boolean
    ''' <summary>
    ''' The ShowDefine slots take no arguments.
    ''' </summary>
    Public Delegate Function CallBackShowDefineCablePropsForm() As Boolean
    Public Delegate Function CallBackShowDefineGroupsForm() As Boolean
    Public Delegate Function CallBackShowDefineJointConstraintsForm() As Boolean
    Public Delegate Function CallBackShowDefineJointPatternsForm() As Boolean
    Public Delegate Function CallBackShowDefineLoadPatternsForm() As Boolean
    Public Delegate Function CallBackShowDefineMaterialsForm() As Boolean
    Public Delegate Function CallBackShowDefineNLLinkFDPropsForm() As Boolean
    Public Delegate Function CallBackShowDefineNLLinkPropsForm() As Boolean
    Public Delegate Function CallBackShowDefineSectionsForm() As Boolean
    Public Delegate Function CallBackShowDefineShellSectionsForm() As Boolean
    Public Delegate Function CallBackShowDefineSolidPropertiesForm() As Boolean
    Public Delegate Function CallBackShowDefineTendonLoadsForm() As Boolean
    Public Delegate Function CallBackShowDefineTendonPropsForm() As Boolean
    ''' <summary>
    ''' The ByRef hinge and formCancelled flag come back together.
    ''' </summary>
    Public Delegate Function CallBackShowHingeDefAssignAutoForm(ByRef oneHinge As CSIMDIForm.SAP2000Form.S_Hinge, ByRef formCancelled As Boolean) As Boolean
    Public Delegate Function CallBackShowLayoutLineFromGenRefLineForm(ByRef oneLayoutLine As CSIMDIForm.SAP2000Form.S_BridgeLayout) As Boolean
    ''' <summary>
    ''' RequestName is passed by value, and the other three values come back by reference.
    ''' </summary>
    Public Delegate Function CallBackShowNamedSetMemberRating(RequestName As String, ByRef showValuesBelow As Boolean, ByRef LimitValue As Double, ByRef SelectFrames As Boolean) As Boolean
    ''' <summary>
    ''' All four values come back by reference, including the case names.
    ''' </summary>
    Public Delegate Function CallBackShowNamedSetVirtualWork(ByRef forceCaseName As String, ByRef displCaseName As String, ByRef valueType As DisplayVirtualWorkViewModel.eValueType, ByRef showValues As Boolean) As Boolean
    ''' <summary>
    ''' The record is passed by value.
    ''' </summary>
    Public Delegate Function CallBackShowTendonResponseForm(myPTLoad As CSIMDIForm.SAP2000Form.TYPTLoad) As Boolean
    ''' <summary>
    ''' The view model is ByRef and can be replaced.
    ''' </summary>
    Public Delegate Function CallBackStartPickingPoints(ByRef oneViewModel As ViewModelBase, pickingAction As String) As Boolean
    ''' <summary>
    ''' Four ByRef parameters, including cont, which the vertical validator lacks.
    ''' </summary>
    Public Delegate Function CallBackValidHorizontalCurve(ByRef oneLayoutLine As CSIMDIForm.SAP2000Form.S_BridgeLayout, ByRef row As Integer, ByRef msg As String, ByRef cont As Boolean) As Boolean
    ''' <summary>
    ''' Three ByRef parameters, with no cont flag.
    ''' </summary>
    Public Delegate Function CallBackValidVerticalCurve(ByRef oneLayoutLine As CSIMDIForm.SAP2000Form.S_BridgeLayout, ByRef row As Integer, ByRef msg As String) As Boolean
    ''' <summary>
    ''' Takes an Integer, writes a ByRef message and returns a Boolean.
    ''' </summary>
    Public Delegate Function OKToDelete(n As Integer, ByRef msg As String) As Boolean

End Class
End Namespace
