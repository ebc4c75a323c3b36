' Declares the option sets for the load-pattern object assignment display as enumerations nested
' in this partial view model class, and names ViewModelBaseDisplay as the class's base. Each
' member carries a cDescriptionAttribute holding the text shown for it, so a member's name and its
' displayed text can differ, as with Both shown as "All". Numbering starts at 1 in every enum
' except eObjectType, whose All member is 0. Equal member names need not share numbers across
' enums: GravityMultipliers is 3 for frames but 1 for solids and links. Map between these enums by
' name, never by casting the numeric value.
Namespace SAP2000UI
    Partial Public Class DisplayLoadPatternObjectAssignsViewModel
        Inherits ViewModelBaseDisplay

#Region " Enumerations "
        ''' <summary>
        ''' The member Both is displayed as "All". Its value 3 equals OneWay (1) Or TwoWay (2)
        ''' numerically, but no Flags attribute is declared on the enum.
        ''' </summary>
        Public Enum eAreaUniformToFrameDistribution
            <cDescriptionAttribute("One Way")>
            OneWay = 1
            <cDescriptionAttribute("Two Way")>
            TwoWay = 2
            <cDescriptionAttribute("All")>
            Both = 3
        End Enum
        ''' <summary>
        ''' All (3) likewise follows Windward (1) and Other (2) and is shown as "All".
        ''' </summary>
        Public Enum eAreaWindPressureCoefficientSurface
            <cDescriptionAttribute("Windward")>
            Windward = 1
            <cDescriptionAttribute("Other")>
            Other = 2
            <cDescriptionAttribute("All")>
            All = 3
        End Enum
        ''' <summary>
        ''' Cable and tendon load types give their shared members the same numbers, 3 to 8. Frame
        ''' load types insert four temperature-gradient members at 6 to 9, which pushes Deformation
        ''' Loads to 10 there.
        ''' </summary>
        Public Enum eCableLoadType
            <cDescriptionAttribute("Span Loading Forces")>
            SpanLoadingForces = 1
            <cDescriptionAttribute("Span Loading Moments")>
            SpanLoadingMoments = 2
            <cDescriptionAttribute("Gravity Multipliers")>
            GravityMultipliers = 3
            <cDescriptionAttribute("Temperature Contours")>
            TemperatureContours = 4
            <cDescriptionAttribute("Temperature Values")>
            TemperatureValues = 5
            <cDescriptionAttribute("Deformation Loads")>
            DeformationLoads = 6
            <cDescriptionAttribute("Target Forces")>
            TargetForces = 7
            <cDescriptionAttribute("Strain Loads")>
            StrainLoads = 8
        End Enum
        ''' <summary>
        ''' Selects which objects the loads are drawn on. In Group (3) is the only choice that needs
        ''' a group as well.
        ''' </summary>
        Public Enum eDisplayLoadsOnTheseObjects
            <cDescriptionAttribute("All")>
            All = 1
            <cDescriptionAttribute("Selected Only")>
            SelectedOnly = 2
            <cDescriptionAttribute("In Group")>
            InGroup = 3
        End Enum
        ''' <summary>
        ''' Values and contours are a general display choice here. The load-type enums also carry
        ''' their own Contours and Values pairs for temperature and pressure.
        ''' </summary>
        Public Enum eDisplayType
            <cDescriptionAttribute("Values")>
            Values = 1
            <cDescriptionAttribute("Contours")>
            Contours = 2
        End Enum
        ''' <summary>
        ''' Span Wave Loads (13) and Open Structure Wind Loads (14) exist only in this frame enum.
        ''' </summary>
        Public Enum eFrameLoadType
            <cDescriptionAttribute("Span Loading Forces")>
            SpanLoadingForces = 1
            <cDescriptionAttribute("Span Loading Moments")>
            SpanLoadingMoments = 2
            <cDescriptionAttribute("Gravity Multipliers")>
            GravityMultipliers = 3
            <cDescriptionAttribute("Temperature Contours")>
            TemperatureContours = 4
            <cDescriptionAttribute("Temperature Values")>
            TemperatureValues = 5
            <cDescriptionAttribute("Temperature Gradient 22 Contours")>
            TemperatureGradient22Contours = 6
            <cDescriptionAttribute("Temperature Gradient 22 Values")>
            TemperatureGradient22Values = 7
            <cDescriptionAttribute("Temperature Gradient 33 Contours")>
            TemperatureGradient33Contours = 8
            <cDescriptionAttribute("Temperature Gradient 33 Values")>
            TemperatureGradient33Values = 9
            <cDescriptionAttribute("Deformation Loads")>
            DeformationLoads = 10
            <cDescriptionAttribute("Target Forces")>
            TargetForces = 11
            <cDescriptionAttribute("Strain Loads")>
            StrainLoads = 12
            <cDescriptionAttribute("Span Wave Loads")>
            SpanWaveLoads = 13
            <cDescriptionAttribute("Open Structure Wind Loads")>
            OpenStructureWindLoads = 14
        End Enum
        ''' <summary>
        ''' Numbering differs from eSolidStrainComponent: Strain12 is 2 here but 4 for solids, and
        ''' Strain13 is 3 here but 5 there. Members 4 to 6 here are curvatures, not strains.
        ''' </summary>
        Public Enum eFrameStrainComponent
            <cDescriptionAttribute("Strain11")>
            Strain11 = 1
            <cDescriptionAttribute("Strain12")>
            Strain12 = 2
            <cDescriptionAttribute("Strain13")>
            Strain13 = 3
            <cDescriptionAttribute("Curvature1")>
            Curvature1 = 4
            <cDescriptionAttribute("Curvature2")>
            Curvature2 = 5
            <cDescriptionAttribute("Curvature3")>
            Curvature3 = 6
        End Enum
        Public Enum eJointLoadType
            <cDescriptionAttribute("Forces")>
            Forces = 1
            <cDescriptionAttribute("Displacements")>
            Displacements = 2
        End Enum
        ''' <summary>
        ''' Links have one load type, so any value other than 1 lies outside this enum.
        ''' </summary>
        Public Enum eLinkLoadType
            <cDescriptionAttribute("Gravity Multipliers")>
            GravityMultipliers = 1
        End Enum
        ''' <summary>
        ''' All is 0 while each object kind starts at 1, so the default value of a variable of this
        ''' enum type is All.
        ''' </summary>
        Public Enum eObjectType
            <cDescriptionAttribute("All")>
            All = 0
            <cDescriptionAttribute("Joint")>
            Joint = 1
            <cDescriptionAttribute("Frame")>
            Frame = 2
            <cDescriptionAttribute("Cable")>
            Cable = 3
            <cDescriptionAttribute("Tendon")>
            Tendon = 4
            <cDescriptionAttribute("Area")>
            Area = 5
            <cDescriptionAttribute("Solid")>
            Solid = 6
            <cDescriptionAttribute("Link")>
            Link = 7
        End Enum
        ''' <summary>
        ''' Gravity Multipliers is 1 here, unlike its value of 3 in the frame, cable and tendon
        ''' enums.
        ''' </summary>
        Public Enum eSolidLoadType
            <cDescriptionAttribute("Gravity Multipliers")>
            GravityMultipliers = 1
            <cDescriptionAttribute("Surface Pressure Contours")>
            SurfacePressureContours = 2
            <cDescriptionAttribute("Surface Pressure Values")>
            SurfacePressureValues = 3
            <cDescriptionAttribute("Pore Pressure Contours")>
            PorePressureContours = 4
            <cDescriptionAttribute("Pore Pressure Values")>
            PorePressureValues = 5
            <cDescriptionAttribute("Temperature Contours")>
            TemperatureContours = 6
            <cDescriptionAttribute("Temperature Values")>
            TemperatureValues = 7
            <cDescriptionAttribute("Strain Loads")>
            StrainLoads = 8
        End Enum
        Public Enum eSolidStrainComponent
            <cDescriptionAttribute("Strain11")>
            Strain11 = 1
            <cDescriptionAttribute("Strain22")>
            Strain22 = 2
            <cDescriptionAttribute("Strain33")>
            Strain33 = 3
            <cDescriptionAttribute("Strain12")>
            Strain12 = 4
            <cDescriptionAttribute("Strain13")>
            Strain13 = 5
            <cDescriptionAttribute("Strain23")>
            Strain23 = 6
        End Enum
        ''' <summary>
        ''' The descriptions are bare digits, so the text shown for each face is the same as its
        ''' numeric value, "1" to "6".
        ''' </summary>
        Public Enum eSolidSurfacePressureValueFace
            <cDescriptionAttribute("1")>
            Face1 = 1
            <cDescriptionAttribute("2")>
            Face2 = 2
            <cDescriptionAttribute("3")>
            Face3 = 3
            <cDescriptionAttribute("4")>
            Face4 = 4
            <cDescriptionAttribute("5")>
            Face5 = 5
            <cDescriptionAttribute("6")>
            Face6 = 6
        End Enum
        ''' <summary>
        ''' The first two members, applied and calculated tendon load data, exist only for tendons.
        ''' </summary>
        Public Enum eTendonLoadType
            <cDescriptionAttribute("Tendon Applied Load Data")>
            TendonAppliedLoadData = 1
            <cDescriptionAttribute("Tendon Calculated Load Data")>
            TendonCalculatedLoadData = 2
            <cDescriptionAttribute("Gravity Multipliers")>
            GravityMultipliers = 3
            <cDescriptionAttribute("Temperature Contours")>
            TemperatureContours = 4
            <cDescriptionAttribute("Temperature Values")>
            TemperatureValues = 5
            <cDescriptionAttribute("Deformation Loads")>
            DeformationLoads = 6
            <cDescriptionAttribute("Target Forces")>
            TargetForces = 7
            <cDescriptionAttribute("Strain Loads")>
            StrainLoads = 8
        End Enum


#End Region

    End Class
End Namespace
