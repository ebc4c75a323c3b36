' Holds the on/off switches that decide which piping items, labels, property texts and drawing
' aids are shown, with their defaults, a field-by-field copy and two persistence paths. The
' constructor runs LoadDefaults, and Clone builds on that by creating a fresh instance and
' overwriting it. ReadSelf and WriteSelf exchange the flags with an IStreamRead/IStreamWrite
' inside a start/end bracket behind a class-version number, while ReadFrom and WriteTo exchange
' the same keys with the XML reader and writer without a version. All four stream methods list the
' same keys in the same order, and none of them carries the ...Label flags, FrameLabel,
' FrameEndRelease, PipeLocalAxis or FrameLocalAxis.
Option Strict On
Option Explicit On

Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Common
Imports ZENLELIX.NAUtil.Common.cXMLrw

Namespace Gr3D
''' <summary>
''' Inherits cObject, whose ReadFrom and WriteTo are overridden in the XML region below.
''' </summary>
Public Class cViewItemsShowHide
    Inherits cObject

    'These values are boolean in the current sms model.
    'integer values allows us to have different show options for
    '3d model and plan and elevation views for each item.
    Public PipePoints As Boolean
    ''' <summary>
    ''' Together with PipePoints, the only item flag LoadDefaults sets to False; both are stored
    ''' near the end of each stream, after ModelExplorer, not among the other item flags.
    ''' </summary>
    Public InternalPoints As Boolean
    Public Segments As Boolean
    Public Elbow As Boolean
    Public Valve As Boolean
    Public Flange As Boolean
    Public Reducer As Boolean
    Public Tee As Boolean
    Public Nozzle As Boolean
    Public EndCap As Boolean
    Public Cross As Boolean
    Public ExpansionJoint As Boolean
    Public SlipJoint As Boolean
    Public BallJoint As Boolean
    Public Coupling As Boolean  'Additional Connecting point
    Public Guide As Boolean
    Public VerticalStop As Boolean
    Public LineStop As Boolean
    Public RodHanger As Boolean
    Public Anchor As Boolean
    Public ConstantSpring As Boolean
    Public VariableSpring As Boolean
    Public Snubber As Boolean
    Public Restraint As Boolean
    ''' <summary>
    ''' Points, Fittings and Supports are flags of their own; nothing in this class derives them
    ''' from the single item flags they group, so each must be set directly.
    ''' </summary>
    Public Points As Boolean
    Public Fittings As Boolean
    Public Supports As Boolean  'includes rod hanger, spring hanger variable effort support
    Public Vessels As Boolean
    ''' <summary>
    ''' Declared with the item flags but stored next to last in every stream, just before
    ''' ComponentLength.
    ''' </summary>
    Public Links As Boolean
    Public Equipment As Boolean

    'use points = true on all
    Public PipePointsLabel As Boolean
    ''' <summary>
    ''' None of the ...Label flags is written or read by any stream method; LoadDefaults clears them
    ''' all and Clone copies them, so after a read they keep whatever the object held before.
    ''' </summary>
    Public InternalPointsLabel As Boolean
    Public SegmentsLabel As Boolean
    Public ElbowLabel As Boolean
    Public ValveLabel As Boolean
    Public FlangeLabel As Boolean
    Public ReducerLabel As Boolean
    Public TeeLabel As Boolean
    Public NozzleLabel As Boolean
    Public EndCapLabel As Boolean
    Public CrossLabel As Boolean
    Public ExpansionJointLabel As Boolean
    Public SlipJointLabel As Boolean
    Public BallJointLabel As Boolean
    Public CouplingLabel As Boolean  'Additional Connecting point
    Public GuideLabel As Boolean
    Public VerticalStopLabel As Boolean
    Public LineStopLabel As Boolean
    Public RodHangerLabel As Boolean
    Public AnchorLabel As Boolean
    Public ConstantSpringLabel As Boolean
    Public VariableSpringLabel As Boolean
    Public SnubberLabel As Boolean
    Public RestraintLabel As Boolean
    Public FittingsLabel As Boolean
    Public VesselsLabel As Boolean
    Public EquipmentLabel As Boolean
    Public LinksLabel As Boolean

    'For Showing Pipe Properties Text
    Public PipeMaterial As Boolean
    ''' <summary>
    ''' Every pipe property text flag defaults to False and appears in the same position in all four
    ''' stream methods.
    ''' </summary>
    Public PipeProperties As Boolean
    Public PipeNominalDiameter As Boolean
    Public PipeOuterDiameter As Boolean
    Public PipeSchedule As Boolean
    Public PipeWallThickness As Boolean
    Public PipeGrade As Boolean
    Public PipeTemperature As Boolean
    Public PipePressure As Boolean
    Public InsulationMaterial As Boolean
    Public InsulationThickness As Boolean
    Public InsulationWeight As Boolean
    Public FluidContentsWeight As Boolean
    Public CladdingMaterials As Boolean
    Public CladdingThickness As Boolean
    Public CladdingWeight As Boolean
    Public CorrosionAllowance As Boolean
    Public LoadAssigns As Boolean
    Public RangeReductionFactor As Boolean
    Public WeldQualityFactor As Boolean
    Public WeldReductionFactor As Boolean
    Public StressIntFactor As Boolean
    Public FlexibilityFactor As Boolean
    Public SoilSpringPerLinear As Boolean
    ''' <summary>
    ''' Stream keys repeat this exact spelling in all four methods, so reader and writer must be
    ''' changed together to keep existing data readable.
    ''' </summary>
    Public SoilSpingPerArea As Boolean
    Public ObjectType As Boolean

    'These are GTextView properties.
    'This is only used in GView except end release is used internal for the windows tree view control.
    Public PipeLocalAxis As Boolean
    ''' <summary>
    ''' The only frame flag LoadDefaults turns on; FrameMaterial and FrameSection start False.
    ''' </summary>
    Public FrameObject As Boolean
    Public FrameMaterial As Boolean
    Public FrameSection As Boolean
    ''' <summary>
    ''' FrameLabel and FrameEndRelease are not assigned in LoadDefaults, not copied by Clone and not
    ''' stored, so they stay False unless set from outside this class.
    ''' </summary>
    Public FrameLabel As Boolean            'Not Used internal
    Public FrameEndRelease As Boolean       'Not Used internal
    ''' <summary>
    ''' Reset by LoadDefaults and copied by Clone but never stored, like PipeLocalAxis;
    ''' SupportLocalAxis is the only local-axis flag the streams carry.
    ''' </summary>
    Public FrameLocalAxis As Boolean
    Public SupportLocalAxis As Boolean
    ''' <summary>
    ''' Both shell flags default to False and are stored in all four stream methods.
    ''' </summary>
    Public ShellMaterial As Boolean         'Not Used internal
    Public ShellSection As Boolean          'Not Used internal

    ''' <summary>
    ''' PointProps, ElementPropos and PipePropName all default to True.
    ''' </summary>
    Public PointProps As Boolean
    Public ElementPropos As Boolean
    Public PipePropName As Boolean

    Public Dimensions As Boolean
    Public Grid As Boolean
    Public Axis As Boolean
    ''' <summary>
    ''' Not assigned by LoadDefaults, yet copied by Clone and stored in every stream, so it is False
    ''' on a new instance until a stream or caller supplies a value.
    ''' </summary>
    Public NorthSymbol As Boolean
    Public DrawingPlane As Boolean
    Public DrawingGrid As Boolean
    Public ObjectShrink As Boolean
    ''' <summary>
    ''' Defaults to False and is stored; this class itself does not act on it.
    ''' </summary>
    Public Startup As Boolean
    Public AssignDesign As Boolean
    Public LocalPlane As Boolean
    Public BoundingPlane As Boolean
    Public TensionSide As Boolean
    Public AnimationSound As Boolean
    Public GridDimension As Boolean
    Public Crosshairs As Boolean
    ''' <summary>
    ''' Defaults to False and is stored right after Crosshairs in every stream.
    ''' </summary>
    Public ModelExplorer As Boolean

    ''' <summary>
    ''' Defaults to True and is the last value in every stream.
    ''' </summary>
    Public ComponentLength As Boolean

    'for each plan and elevation view.
    Public Labels As Boolean

    ''' <summary>
    ''' Written right after the start marker by WriteSelf; ReadSelf accepts a stored version only
    ''' from 1 up to this value, and the XML methods carry no version at all.
    ''' </summary>
    Private Const s_ClassVersion As Integer = 1

    ''' <summary>
    ''' LoadDefaults runs here so every new instance, including the one Clone fills, starts from the
    ''' default flags.
    ''' </summary>
    Public Sub New()

        LoadDefaults()

    End Sub

    ''' <summary>
    ''' Sets each flag it lists to a fixed value; NorthSymbol, Labels, FrameLabel and
    ''' FrameEndRelease are not listed, so on a fresh object they stay False and on an object being
    ''' reset they keep their current values.
    ''' </summary>
    Public Sub LoadDefaults()

        ' Point markers start hidden, while every component type and the Points, Fittings,
        ' Supports, Vessels, Equipment and Links groups start shown.
        PipePoints = False
        InternalPoints = False
        Segments = True
        Elbow = True
        Valve = True
        Flange = True
        Reducer = True
        Tee = True
        Nozzle = True
        EndCap = True
        Cross = True
        ExpansionJoint = True
        SlipJoint = True
        BallJoint = True
        Coupling = True
        Guide = True
        VerticalStop = True
        LineStop = True
        RodHanger = True
        Anchor = True
        ConstantSpring = True
        VariableSpring = True
        Snubber = True
        Restraint = True
        Points = True
        Fittings = True
        Supports = True
        Vessels = True
        Equipment = True
        Links = True

        ' Labels start hidden for every item, so nothing is labelled until a flag is turned on.
        PipePointsLabel = False
        InternalPointsLabel = False
        SegmentsLabel = False
        ElbowLabel = False
        ValveLabel = False
        FlangeLabel = False
        ReducerLabel = False
        TeeLabel = False
        NozzleLabel = False
        EndCapLabel = False
        CrossLabel = False
        ExpansionJointLabel = False
        SlipJointLabel = False
        BallJointLabel = False
        CouplingLabel = False
        GuideLabel = False
        VerticalStopLabel = False
        LineStopLabel = False
        RodHangerLabel = False
        AnchorLabel = False
        ConstantSpringLabel = False
        VariableSpringLabel = False
        SnubberLabel = False
        FittingsLabel = False
        VesselsLabel = False
        EquipmentLabel = False
        RestraintLabel = False
        LinksLabel = False

        'For Showing Pipe Properties Text
        PipeMaterial = False
        PipeProperties = False
        PipeNominalDiameter = False
        PipeOuterDiameter = False
        PipeSchedule = False
        PipeWallThickness = False
        PipeGrade = False
        PipeTemperature = False
        PipePressure = False
        InsulationMaterial = False
        InsulationThickness = False
        InsulationWeight = False
        FluidContentsWeight = False
        CladdingMaterials = False
        CladdingThickness = False
        CladdingWeight = False
        CorrosionAllowance = False
        LoadAssigns = False
        RangeReductionFactor = False
        WeldQualityFactor = False
        WeldReductionFactor = False
        StressIntFactor = False
        FlexibilityFactor = False
        SoilSpringPerLinear = False
        SoilSpingPerArea = False
        ObjectType = False

        ' Frames themselves start shown but without material or section text.
        FrameObject = True
        FrameMaterial = False
        FrameSection = False

        ShellMaterial = False
        ShellSection = False

        ' Property name text starts on for points, elements and pipes.
        PointProps = True
        ElementPropos = True
        PipePropName = True

        'General
        Dimensions = False
        ' Of the drawing aids set here, only Axis, DrawingPlane, DrawingGrid and GridDimension
        ' start on; dimensions, grid, crosshairs and the model explorer start off.
        Grid = False
        Axis = True
        DrawingPlane = True
        DrawingGrid = True
        ObjectShrink = False
        Startup = False 'Used ?
        AssignDesign = False
        LocalPlane = False
        BoundingPlane = False
        TensionSide = False
        AnimationSound = False 'Used ?
        GridDimension = True

        Crosshairs = False
        ModelExplorer = False

        'Used in GTextView ('NOT USED)
        PipeLocalAxis = False
        FrameLocalAxis = False
        SupportLocalAxis = False
        ' ComponentLength starts on, unlike the local-axis flags just above.
        ComponentLength = True
    End Sub

    ''' <summary>
    ''' Starts from a new instance, which already holds the defaults, then overwrites each listed
    ''' field from this one; any field not listed, at present FrameLabel and FrameEndRelease, comes
    ''' out as the constructor left it, so a new field must be added here to be copied.
    ''' </summary>
    Public Function Clone() As cViewItemsShowHide
        Clone = New cViewItemsShowHide
        With Clone
            .PipePoints = Me.PipePoints
            ' Each assignment reads from Me and writes through With Clone into the new instance,
            ' so this object is never changed.
            .InternalPoints = Me.InternalPoints
            .Segments = Me.Segments
            .Elbow = Me.Elbow
            .Valve = Me.Valve
            .Flange = Me.Flange
            .Reducer = Me.Reducer
            .Tee = Me.Tee
            .Nozzle = Me.Nozzle
            .EndCap = Me.EndCap
            .Cross = Me.Cross
            .ExpansionJoint = Me.ExpansionJoint
            .SlipJoint = Me.SlipJoint
            .BallJoint = Me.BallJoint
            .Coupling = Me.Coupling
            .Guide = Me.Guide
            .VerticalStop = Me.VerticalStop
            .LineStop = Me.LineStop
            .RodHanger = Me.RodHanger
            .Anchor = Me.Anchor
            .ConstantSpring = Me.ConstantSpring
            .VariableSpring = Me.VariableSpring
            .Snubber = Me.Snubber
            .Restraint = Me.Restraint
            .Points = Me.Points
            .Fittings = Me.Fittings
            .Supports = Me.Supports
            .Vessels = Me.Vessels
            .Links = Me.Links
            .Equipment = Me.Equipment
            ' Label flags are copied even though no stream method stores them, so a clone keeps
            ' label choices that a save and reload would not.
            .PipePointsLabel = Me.PipePointsLabel
            .InternalPointsLabel = Me.InternalPointsLabel
            .SegmentsLabel = Me.SegmentsLabel
            .ElbowLabel = Me.ElbowLabel
            .ValveLabel = Me.ValveLabel
            .FlangeLabel = Me.FlangeLabel
            .ReducerLabel = Me.ReducerLabel
            .TeeLabel = Me.TeeLabel
            .NozzleLabel = Me.NozzleLabel
            .EndCapLabel = Me.EndCapLabel
            .CrossLabel = Me.CrossLabel
            .ExpansionJointLabel = Me.ExpansionJointLabel
            .SlipJointLabel = Me.SlipJointLabel
            .BallJointLabel = Me.BallJointLabel
            .CouplingLabel = Me.CouplingLabel
            .GuideLabel = Me.GuideLabel
            .VerticalStopLabel = Me.VerticalStopLabel
            .LineStopLabel = Me.LineStopLabel
            .RodHangerLabel = Me.RodHangerLabel
            .AnchorLabel = Me.AnchorLabel
            .ConstantSpringLabel = Me.ConstantSpringLabel
            .VariableSpringLabel = Me.VariableSpringLabel
            .SnubberLabel = Me.SnubberLabel
            .RestraintLabel = Me.RestraintLabel
            .FittingsLabel = Me.FittingsLabel
            .VesselsLabel = Me.VesselsLabel
            .EquipmentLabel = Me.EquipmentLabel
            .LinksLabel = Me.LinksLabel
            .PipeMaterial = Me.PipeMaterial
            .PipeProperties = Me.PipeProperties
            .PipeNominalDiameter = Me.PipeNominalDiameter
            .PipeOuterDiameter = Me.PipeOuterDiameter
            .PipeSchedule = Me.PipeSchedule
            .PipeWallThickness = Me.PipeWallThickness
            .PipeGrade = Me.PipeGrade
            .PipeTemperature = Me.PipeTemperature
            .PipePressure = Me.PipePressure
            .InsulationMaterial = Me.InsulationMaterial
            .InsulationThickness = Me.InsulationThickness
            .InsulationWeight = Me.InsulationWeight
            .FluidContentsWeight = Me.FluidContentsWeight
            .CladdingMaterials = Me.CladdingMaterials
            .CladdingThickness = Me.CladdingThickness
            .CladdingWeight = Me.CladdingWeight
            .CorrosionAllowance = Me.CorrosionAllowance
            .LoadAssigns = Me.LoadAssigns
            .RangeReductionFactor = Me.RangeReductionFactor
            .WeldQualityFactor = Me.WeldQualityFactor
            .WeldReductionFactor = Me.WeldReductionFactor
            .StressIntFactor = Me.StressIntFactor
            .FlexibilityFactor = Me.FlexibilityFactor
            .SoilSpringPerLinear = Me.SoilSpringPerLinear
            .SoilSpingPerArea = Me.SoilSpingPerArea
            .ObjectType = Me.ObjectType
            ' FrameObject, FrameMaterial and FrameSection are copied, but FrameLabel and
            ' FrameEndRelease are not.
            .FrameObject = Me.FrameObject
            .FrameMaterial = Me.FrameMaterial
            .FrameSection = Me.FrameSection
            .ShellMaterial = Me.ShellMaterial
            .ShellSection = Me.ShellSection
            .PointProps = Me.PointProps
            .ElementPropos = Me.ElementPropos
            .PipePropName = Me.PipePropName
            .Dimensions = Me.Dimensions
            .Grid = Me.Grid
            .Axis = Me.Axis
            ' NorthSymbol and Labels are copied here although LoadDefaults never sets them.
            .NorthSymbol = Me.NorthSymbol
            .Labels = Me.Labels
            .DrawingPlane = Me.DrawingPlane
            .DrawingGrid = Me.DrawingGrid
            .ObjectShrink = Me.ObjectShrink
            .Startup = Me.Startup
            .AssignDesign = Me.AssignDesign
            .LocalPlane = Me.LocalPlane
            .BoundingPlane = Me.BoundingPlane
            .TensionSide = Me.TensionSide
            .AnimationSound = Me.AnimationSound
            .GridDimension = Me.GridDimension
            .Crosshairs = Me.Crosshairs
            .ModelExplorer = Me.ModelExplorer
            ' Local-axis flags are copied, including PipeLocalAxis and FrameLocalAxis, which are
            ' not stored.
            .PipeLocalAxis = Me.PipeLocalAxis
            .FrameLocalAxis = Me.FrameLocalAxis
            .SupportLocalAxis = Me.SupportLocalAxis
            .ComponentLength = Me.ComponentLength
        End With
    End Function

    ''' <summary>
    ''' Reads one record bracketed by ReadStart and ReadEnd: the version number first, then each
    ''' stored flag by key in the order WriteSelf writes them. A missing stream throws before
    ''' anything is read, and a version outside 1 to s_ClassVersion throws before any flag is
    ''' changed.
    ''' </summary>
    Public Overloads Sub ReadSelf(ByVal stream As IStreamRead)

        ' Checked before ReadStart so a Nothing stream fails with the class's own exception type
        ' rather than a null reference.
        If stream Is Nothing Then Throw New cException(cException.eType.WrongOrNULLstreamInputArgument)

        With stream

            ' Must precede the version read; the matching ReadEnd is reached only on the success
            ' path.
            .ReadStart()

            ' Starts at 0, so if the read leaves it unset the range check below rejects the
            ' record.
            Dim ClassVersion As Integer
            ' The key is the literal text s_ClassVersion, matching the key WriteSelf uses.
            .Read("s_ClassVersion", ClassVersion)

            ' With s_ClassVersion at 1, a stored 1 passes; 0 fails the first test and 2 the
            ' second, and both reach the throw below.
            If (ClassVersion > 0) And _
              (ClassVersion <= s_ClassVersion) Then

                ' Under the outer range check, every accepted record lands in this branch while
                ' s_ClassVersion stays 1.
                If ClassVersion <= 1 Then
                    ' Flags absent from this list, such as the ...Label flags and PipeLocalAxis,
                    ' are left untouched, so their values come from the constructor or from
                    ' earlier code.
                    .Read("Segments", Segments)
                    .Read("Elbow", Elbow)
                    .Read("Valve", Valve)
                    .Read("Flange", Flange)
                    .Read("Reducer", Reducer)
                    .Read("Tee", Tee)
                    .Read("Nozzle", Nozzle)
                    .Read("EndCap", EndCap)
                    .Read("Cross", Cross)
                    .Read("ExpansionJoint", ExpansionJoint)
                    .Read("SlipJoint", SlipJoint)
                    .Read("BallJoint", BallJoint)
                    .Read("Coupling", Coupling)
                    .Read("Guide", Guide)
                    .Read("VerticalStop", VerticalStop)
                    .Read("LineStop", LineStop)
                    .Read("RodHanger", RodHanger)
                    .Read("Anchor", Anchor)
                    .Read("ConstantSpring", ConstantSpring)
                    .Read("VariableSpring", VariableSpring)
                    .Read("Snubber", Snubber)
                    .Read("Restraint", Restraint)
                    .Read("Points", Points)
                    .Read("Fittings", Fittings)
                    .Read("Supports", Supports)
                    .Read("Vessels", Vessels)
                    .Read("Equipment", Equipment)

                    'For Showing Pipe Properties Text
                    .Read("PipeMaterial", PipeMaterial)
                    .Read("PipeProperties", PipeProperties)
                    .Read("PipeNominalDiameter", PipeNominalDiameter)
                    .Read("PipeOuterDiameter", PipeOuterDiameter)
                    .Read("PipeSchedule", PipeSchedule)
                    .Read("PipeWallThickness", PipeWallThickness)
                    .Read("PipeGrade", PipeGrade)
                    .Read("PipeTemperature", PipeTemperature)
                    .Read("PipePressure", PipePressure)
                    .Read("InsulationMaterial", InsulationMaterial)
                    .Read("InsulationThickness", InsulationThickness)
                    .Read("InsulationWeight", InsulationWeight)
                    .Read("FluidContentsWeight", FluidContentsWeight)
                    .Read("CladdingMaterials", CladdingMaterials)
                    .Read("CladdingThickness", CladdingThickness)
                    .Read("CladdingWeight", CladdingWeight)
                    .Read("CorrosionAllowance", CorrosionAllowance)
                    .Read("LoadAssigns", LoadAssigns)
                    .Read("RangeReductionFactor", RangeReductionFactor)
                    .Read("WeldQualityFactor", WeldQualityFactor)
                    .Read("WeldReductionFactor", WeldReductionFactor)
                    .Read("StressIntFactor", StressIntFactor)
                    .Read("FlexibilityFactor", FlexibilityFactor)
                    .Read("SoilSpringPerLinear", SoilSpringPerLinear)
                    .Read("SoilSpingPerArea", SoilSpingPerArea)
                    .Read("ObjectType", ObjectType)

                    ' Frame, shell and property-name flags follow the pipe property group, in
                    ' WriteSelf's order.
                    .Read("FrameObject", FrameObject)
                    .Read("FrameMaterial", FrameMaterial)
                    .Read("FrameSection", FrameSection)

                    .Read("ShellMaterial", ShellMaterial)
                    .Read("ShellSection", ShellSection)

                    .Read("PointProps", PointProps)
                    .Read("ElementPropos", ElementPropos)
                    .Read("PipePropName", PipePropName)

                    ' Drawing aids follow, Crosshairs and ModelExplorer included; GridDimension is
                    ' read further down, after Labels.
                    .Read("Dimensions", Dimensions)
                    .Read("Grid", Grid)
                    .Read("Axis", Axis)
                    .Read("NorthSymbol", NorthSymbol)
                    .Read("DrawingPlane", DrawingPlane)
                    .Read("DrawingGrid", DrawingGrid)
                    .Read("ObjectShrink", ObjectShrink)
                    .Read("Startup", Startup) 'Used ?
                    .Read("AssignDesign", AssignDesign)
                    .Read("LocalPlane", LocalPlane)
                    .Read("BoundingPlane", BoundingPlane)
                    .Read("TensionSide", TensionSide)
                    .Read("AnimationSound", AnimationSound) 'Used ?
                    .Read("Crosshairs", Crosshairs)
                    .Read("ModelExplorer", ModelExplorer)

                    ' The point flags, Labels, GridDimension, SupportLocalAxis, Links and
                    ' ComponentLength come last here because WriteSelf writes them last; the two
                    ' lists must keep the same order and the same keys.
                    .Read("PipePoints", PipePoints)
                    .Read("InternalPoints", InternalPoints)

                    .Read("Labels", Labels)
                    .Read("GridDimension", GridDimension)

                    .Read("SupportLocalAxis", SupportLocalAxis)

                    ' Links is read here, away from the other item flags, because this is where
                    ' WriteSelf puts it.
                    .Read("Links", Links)
                    .Read("ComponentLength", ComponentLength)
                Else
                    Throw New cException(cException.eType.ClassVersionMismatch)
                End If

            Else
                ' Thrown before ReadEnd and before any flag is read, so the object keeps its
                ' previous values and the stream is left inside this record.
                Throw New cException(cException.eType.ClassVersionMismatch)
            End If

            ' Reached only when the version was accepted and every flag was read.
            .ReadEnd()
        End With

    End Sub

    ''' <summary>
    ''' Writes one record that ReadSelf reads back in the same order: start marker, class version,
    ''' then each stored flag under its key.
    ''' </summary>
    Public Overloads Sub WriteSelf(ByVal stream As IStreamWrite)

        ' Same guard as ReadSelf, so nothing is started on a Nothing stream.
        If stream Is Nothing Then Throw New cException(cException.eType.WrongOrNULLstreamInputArgument)

        With stream

            ' GetType.ToString gives the runtime type's full name, so a subclass instance would be
            ' tagged with its own name.
            .WriteStart(Me.GetType.ToString)

            ' Must come first so ReadSelf can check it before reading any flag.
            .Write("s_ClassVersion", s_ClassVersion)

            ' Keys match field names; any flag added here must be added to ReadSelf at the same
            ' position and, for the XML path, to WriteTo and ReadFrom too.
            .Write("Segments", Segments)
            .Write("Elbow", Elbow)
            .Write("Valve", Valve)
            .Write("Flange", Flange)
            .Write("Reducer", Reducer)
            .Write("Tee", Tee)
            .Write("Nozzle", Nozzle)
            .Write("EndCap", EndCap)
            .Write("Cross", Cross)
            .Write("ExpansionJoint", ExpansionJoint)
            .Write("SlipJoint", SlipJoint)
            .Write("BallJoint", BallJoint)
            .Write("Coupling", Coupling)
            .Write("Guide", Guide)
            .Write("VerticalStop", VerticalStop)
            .Write("LineStop", LineStop)
            .Write("RodHanger", RodHanger)
            .Write("Anchor", Anchor)
            .Write("ConstantSpring", ConstantSpring)
            .Write("VariableSpring", VariableSpring)
            .Write("Snubber", Snubber)
            .Write("Restraint", Restraint)
            .Write("Points", Points)
            .Write("Fittings", Fittings)
            .Write("Supports", Supports)
            .Write("Vessels", Vessels)
            ' Item flags end with Equipment; Links and the point flags are written near the end
            ' instead.
            .Write("Equipment", Equipment)

            'For Showing Pipe Properties Text
            .Write("PipeMaterial", PipeMaterial)
            .Write("PipeProperties", PipeProperties)
            .Write("PipeNominalDiameter", PipeNominalDiameter)
            .Write("PipeOuterDiameter", PipeOuterDiameter)
            .Write("PipeSchedule", PipeSchedule)
            .Write("PipeWallThickness", PipeWallThickness)
            .Write("PipeGrade", PipeGrade)
            .Write("PipeTemperature", PipeTemperature)
            .Write("PipePressure", PipePressure)
            .Write("InsulationMaterial", InsulationMaterial)
            .Write("InsulationThickness", InsulationThickness)
            .Write("InsulationWeight", InsulationWeight)
            .Write("FluidContentsWeight", FluidContentsWeight)
            .Write("CladdingMaterials", CladdingMaterials)
            .Write("CladdingThickness", CladdingThickness)
            .Write("CladdingWeight", CladdingWeight)
            .Write("CorrosionAllowance", CorrosionAllowance)
            .Write("LoadAssigns", LoadAssigns)
            .Write("RangeReductionFactor", RangeReductionFactor)
            .Write("WeldQualityFactor", WeldQualityFactor)
            .Write("WeldReductionFactor", WeldReductionFactor)
            .Write("StressIntFactor", StressIntFactor)
            .Write("FlexibilityFactor", FlexibilityFactor)
            .Write("SoilSpringPerLinear", SoilSpringPerLinear)
            .Write("SoilSpingPerArea", SoilSpingPerArea)
            .Write("ObjectType", ObjectType)

            .Write("FrameObject", FrameObject)
            .Write("FrameMaterial", FrameMaterial)
            .Write("FrameSection", FrameSection)

            .Write("ShellMaterial", ShellMaterial)
            .Write("ShellSection", ShellSection)

            .Write("PointProps", PointProps)
            .Write("ElementPropos", ElementPropos)
            .Write("PipePropName", PipePropName)

            .Write("Dimensions", Dimensions)
            .Write("Grid", Grid)
            .Write("Axis", Axis)
            .Write("NorthSymbol", NorthSymbol)
            .Write("DrawingPlane", DrawingPlane)
            .Write("DrawingGrid", DrawingGrid)
            .Write("ObjectShrink", ObjectShrink)
            .Write("Startup", Startup) 'Used ?
            .Write("AssignDesign", AssignDesign)
            .Write("LocalPlane", LocalPlane)
            .Write("BoundingPlane", BoundingPlane)
            .Write("TensionSide", TensionSide)
            .Write("AnimationSound", AnimationSound)
            .Write("Crosshairs", Crosshairs)
            .Write("ModelExplorer", ModelExplorer)

            ' Written after ModelExplorer, matching where ReadSelf expects them.
            .Write("PipePoints", PipePoints)
            .Write("InternalPoints", InternalPoints)
            .Write("Labels", Labels)
            .Write("GridDimension", GridDimension)

            .Write("SupportLocalAxis", SupportLocalAxis)

            ' Links and ComponentLength close every record, in this order.
            .Write("Links", Links)
            .Write("ComponentLength", ComponentLength)

            ' Closes the record opened by WriteStart; ReadSelf's ReadEnd expects it.
            .WriteEnd()

        End With

    End Sub

#Region "XML Support"

    ''' <summary>
    ''' XML counterpart of ReadSelf: reads the same keys in the same order, but with no version
    ''' number and no start/end bracket; stream must not be Nothing, since the first Read is made on
    ''' it without a check.
    ''' </summary>
    Public Overrides Function ReadFrom(stream As ZENLELIX.NAUtil.Common.cXMLrw.Reader) As Boolean

        ' Flags missing from this list keep their current values, as with ReadSelf.
        stream.Read("Segments", Segments)
        stream.Read("Elbow", Elbow)
        stream.Read("Valve", Valve)
        stream.Read("Flange", Flange)
        stream.Read("Reducer", Reducer)
        stream.Read("Tee", Tee)
        stream.Read("Nozzle", Nozzle)
        stream.Read("EndCap", EndCap)
        stream.Read("Cross", Cross)
        stream.Read("ExpansionJoint", ExpansionJoint)
        stream.Read("SlipJoint", SlipJoint)
        stream.Read("BallJoint", BallJoint)
        stream.Read("Coupling", Coupling)
        stream.Read("Guide", Guide)
        stream.Read("VerticalStop", VerticalStop)
        stream.Read("LineStop", LineStop)
        stream.Read("RodHanger", RodHanger)
        stream.Read("Anchor", Anchor)
        stream.Read("ConstantSpring", ConstantSpring)
        stream.Read("VariableSpring", VariableSpring)
        stream.Read("Snubber", Snubber)
        stream.Read("Restraint", Restraint)
        stream.Read("Points", Points)
        stream.Read("Fittings", Fittings)
        stream.Read("Supports", Supports)
        stream.Read("Vessels", Vessels)
        stream.Read("Equipment", Equipment)

        'For Showing Pipe Properties Text
        stream.Read("PipeMaterial", PipeMaterial)
        stream.Read("PipeProperties", PipeProperties)
        stream.Read("PipeNominalDiameter", PipeNominalDiameter)
        stream.Read("PipeOuterDiameter", PipeOuterDiameter)
        stream.Read("PipeSchedule", PipeSchedule)
        stream.Read("PipeWallThickness", PipeWallThickness)
        stream.Read("PipeGrade", PipeGrade)
        stream.Read("PipeTemperature", PipeTemperature)
        stream.Read("PipePressure", PipePressure)
        stream.Read("InsulationMaterial", InsulationMaterial)
        stream.Read("InsulationThickness", InsulationThickness)
        stream.Read("InsulationWeight", InsulationWeight)
        stream.Read("FluidContentsWeight", FluidContentsWeight)
        stream.Read("CladdingMaterials", CladdingMaterials)
        stream.Read("CladdingThickness", CladdingThickness)
        stream.Read("CladdingWeight", CladdingWeight)
        stream.Read("CorrosionAllowance", CorrosionAllowance)
        stream.Read("LoadAssigns", LoadAssigns)
        stream.Read("RangeReductionFactor", RangeReductionFactor)
        stream.Read("WeldQualityFactor", WeldQualityFactor)
        stream.Read("WeldReductionFactor", WeldReductionFactor)
        stream.Read("StressIntFactor", StressIntFactor)
        stream.Read("FlexibilityFactor", FlexibilityFactor)
        stream.Read("SoilSpringPerLinear", SoilSpringPerLinear)
        stream.Read("SoilSpingPerArea", SoilSpingPerArea)
        stream.Read("ObjectType", ObjectType)

        stream.Read("FrameObject", FrameObject)
        stream.Read("FrameMaterial", FrameMaterial)
        stream.Read("FrameSection", FrameSection)

        stream.Read("ShellMaterial", ShellMaterial)
        stream.Read("ShellSection", ShellSection)

        stream.Read("PointProps", PointProps)
        stream.Read("ElementPropos", ElementPropos)
        stream.Read("PipePropName", PipePropName)

        stream.Read("Dimensions", Dimensions)
        stream.Read("Grid", Grid)
        stream.Read("Axis", Axis)
        stream.Read("NorthSymbol", NorthSymbol)
        stream.Read("DrawingPlane", DrawingPlane)
        stream.Read("DrawingGrid", DrawingGrid)
        stream.Read("ObjectShrink", ObjectShrink)
        stream.Read("Startup", Startup)
        stream.Read("AssignDesign", AssignDesign)
        stream.Read("LocalPlane", LocalPlane)
        stream.Read("BoundingPlane", BoundingPlane)
        stream.Read("TensionSide", TensionSide)
        stream.Read("AnimationSound", AnimationSound)
        stream.Read("Crosshairs", Crosshairs)
        stream.Read("ModelExplorer", ModelExplorer)

        ' Same tail order as ReadSelf and WriteTo, so a flag moved in one place must move in all
        ' four methods.
        stream.Read("PipePoints", PipePoints)
        stream.Read("InternalPoints", InternalPoints)
        stream.Read("Labels", Labels)
        stream.Read("GridDimension", GridDimension)
        stream.Read("SupportLocalAxis", SupportLocalAxis)
        stream.Read("Links", Links)
        ' ComponentLength is the last key in all four methods.
        stream.Read("ComponentLength", ComponentLength)

    End Function

    ''' <summary>
    ''' XML counterpart of WriteSelf, writing the same keys in the same order without a version
    ''' number; ReadFrom reads them back.
    ''' </summary>
    Public Overrides Function WriteTo(stream As ZENLELIX.NAUtil.Common.cXMLrw.Writer) As Boolean

        ' The field set written here matches WriteSelf exactly, so the two formats carry the same
        ' flags.
        stream.Write("Segments", Segments)
        stream.Write("Elbow", Elbow)
        stream.Write("Valve", Valve)
        stream.Write("Flange", Flange)
        stream.Write("Reducer", Reducer)
        stream.Write("Tee", Tee)
        stream.Write("Nozzle", Nozzle)
        stream.Write("EndCap", EndCap)
        stream.Write("Cross", Cross)
        stream.Write("ExpansionJoint", ExpansionJoint)
        stream.Write("SlipJoint", SlipJoint)
        stream.Write("BallJoint", BallJoint)
        stream.Write("Coupling", Coupling)
        stream.Write("Guide", Guide)
        stream.Write("VerticalStop", VerticalStop)
        stream.Write("LineStop", LineStop)
        stream.Write("RodHanger", RodHanger)
        stream.Write("Anchor", Anchor)
        stream.Write("ConstantSpring", ConstantSpring)
        stream.Write("VariableSpring", VariableSpring)
        stream.Write("Snubber", Snubber)
        stream.Write("Restraint", Restraint)
        stream.Write("Points", Points)
        stream.Write("Fittings", Fittings)
        stream.Write("Supports", Supports)
        stream.Write("Vessels", Vessels)
        stream.Write("Equipment", Equipment)

        'For Showing Pipe Properties Text
        stream.Write("PipeMaterial", PipeMaterial)
        stream.Write("PipeProperties", PipeProperties)
        stream.Write("PipeNominalDiameter", PipeNominalDiameter)
        stream.Write("PipeOuterDiameter", PipeOuterDiameter)
        stream.Write("PipeSchedule", PipeSchedule)
        stream.Write("PipeWallThickness", PipeWallThickness)
        stream.Write("PipeGrade", PipeGrade)
        stream.Write("PipeTemperature", PipeTemperature)
        stream.Write("PipePressure", PipePressure)
        stream.Write("InsulationMaterial", InsulationMaterial)
        stream.Write("InsulationThickness", InsulationThickness)
        stream.Write("InsulationWeight", InsulationWeight)
        stream.Write("FluidContentsWeight", FluidContentsWeight)
        stream.Write("CladdingMaterials", CladdingMaterials)
        stream.Write("CladdingThickness", CladdingThickness)
        stream.Write("CladdingWeight", CladdingWeight)
        stream.Write("CorrosionAllowance", CorrosionAllowance)
        stream.Write("LoadAssigns", LoadAssigns)
        stream.Write("RangeReductionFactor", RangeReductionFactor)
        stream.Write("WeldQualityFactor", WeldQualityFactor)
        stream.Write("WeldReductionFactor", WeldReductionFactor)
        stream.Write("StressIntFactor", StressIntFactor)
        stream.Write("FlexibilityFactor", FlexibilityFactor)
        stream.Write("SoilSpringPerLinear", SoilSpringPerLinear)
        stream.Write("SoilSpingPerArea", SoilSpingPerArea)
        stream.Write("ObjectType", ObjectType)

        stream.Write("FrameObject", FrameObject)
        stream.Write("FrameMaterial", FrameMaterial)
        stream.Write("FrameSection", FrameSection)

        stream.Write("ShellMaterial", ShellMaterial)
        stream.Write("ShellSection", ShellSection)

        stream.Write("PointProps", PointProps)
        stream.Write("ElementPropos", ElementPropos)
        stream.Write("PipePropName", PipePropName)

        stream.Write("Dimensions", Dimensions)
        stream.Write("Grid", Grid)
        stream.Write("Axis", Axis)
        stream.Write("NorthSymbol", NorthSymbol)
        stream.Write("DrawingPlane", DrawingPlane)
        stream.Write("DrawingGrid", DrawingGrid)
        stream.Write("ObjectShrink", ObjectShrink)
        stream.Write("Startup", Startup)
        stream.Write("AssignDesign", AssignDesign)
        stream.Write("LocalPlane", LocalPlane)
        stream.Write("BoundingPlane", BoundingPlane)
        stream.Write("TensionSide", TensionSide)
        stream.Write("AnimationSound", AnimationSound)
        stream.Write("Crosshairs", Crosshairs)
        stream.Write("ModelExplorer", ModelExplorer)

        ' Kept after ModelExplorer, the position ReadFrom reads them from.
        stream.Write("PipePoints", PipePoints)
        stream.Write("InternalPoints", InternalPoints)
        stream.Write("Labels", Labels)
        stream.Write("GridDimension", GridDimension)
        stream.Write("SupportLocalAxis", SupportLocalAxis)

        stream.Write("Links", Links)
        stream.Write("ComponentLength", ComponentLength)

    End Function

#End Region

End Class
End Namespace
