' Declares the enumerations used for bridge design settings, plus two COM-marked interfaces with
' no members. No enum member has an explicit value, so VB numbers each enum's members from 0 in
' declaration order. That number is what crosses the COM boundary and what serialization records.
' Every enum also carries a Guid for its COM identity and the Serializable attribute.
Option Explicit On

''' <summary>
''' cBDRSX declares no members; only its Guid gives it a COM identity.
''' </summary>
<System.Runtime.InteropServices.Guid("5a1b32b7-cec6-4e85-b1b1-a8f91caf6de9")> _
Public Interface cBDRSX

End Interface

''' <summary>
''' Inserting or reordering members shifts the numbers of every member after them, which changes the
''' meaning of any value already stored or passed. Here None is 0, [Optional] is 1 and Mandatory is
''' 2. An unset field of this type defaults to 0, which is None.
''' </summary>
<System.Runtime.InteropServices.Guid("7FB0EE67-AAFA-430A-842D-70EF5B54F09D")> _
    <Serializable()> _
Public Enum eBridgeAASHTOVehicleLoadOption
    None
    ''' <summary>
    ''' The square brackets escape the keyword Optional so it can be used as a member name; a
    ''' qualified reference such as eBridgeAASHTOVehicleLoadOption.Optional needs no brackets.
    ''' </summary>
    [Optional]
    Mandatory
End Enum

<System.Runtime.InteropServices.Guid("2DCFCA6A-91B3-44C2-8BDA-0EC12EADBB4D")> _
    <Serializable()> _
Public Enum eBridgeAASHTORatingLoadConfig
    SingleLaneOnly
    MultiLaneOnly
    Envelope
End Enum

<System.Runtime.InteropServices.Guid("BAA19035-E990-4F81-A46C-ADFF75F19BC9")> _
    <Serializable()> _
Public Enum eBridgeAASHTORatingOption
    GeneralAll
    GeneralSingle
    GeneralMult
    StressACI_EU_IRC
    StressAS
    SpecialAll
    Special
End Enum

<System.Runtime.InteropServices.Guid("E887DF7A-4133-4D4D-98CC-503879DC3145")> _
    <Serializable()> _
Public Enum eBridgeACIType
    Normal
    Light
End Enum

<System.Runtime.InteropServices.Guid("C1FC95F8-4CE6-4AF5-8592-4A55AE2E4DE8")> _
    <Serializable()> _
Public Enum eBridgeActionType
    Live
    Seismic
End Enum

<System.Runtime.InteropServices.Guid("F60A9DE5-AA36-464A-A43C-18040FDC9B3A")> _
    <Serializable()> _
Public Enum eBridgeAxleValue
    ''' <summary>
    ''' [FALSE] is 0 and [TRUE] is 1, but a VB Boolean True converts to -1, so casting a Boolean
    ''' straight to this enum gives a value that matches no member.
    ''' </summary>
    [FALSE]
    [TRUE]
End Enum

<System.Runtime.InteropServices.Guid("B9007770-1720-40A7-86B8-277C979C2479")> _
    <Serializable()> _
Public Enum eBridgeCB_As
    [Single]
    Stirrup_2_Leg
    Stirrup_3_Leg
    Stirrup_4_Leg
End Enum

<System.Runtime.InteropServices.Guid("A70DF7D8-A03F-4CE7-84F3-9CC1C4F0F43D")> _
    <Serializable()> _
Public Enum eBridgeCB_Sect
    Inside
    Outside
End Enum

<System.Runtime.InteropServices.Guid("05301D32-D475-4C30-BD69-332CABFB14AC")> _
    <Serializable()> _
Public Enum eBridgeCB_VecMirror
    ''' <summary>
    ''' These members use a trailing underscore instead of brackets, but their values are still 0
    ''' and 1, the same as in the bracketed [FALSE]/[TRUE] enums.
    ''' </summary>
    FALSE_
    TRUE_
End Enum

<System.Runtime.InteropServices.Guid("12D73B4A-AF6C-4FFF-AAEE-9A9738B3B203")> _
    <Serializable()> _
Public Enum eBridgeCB_Vn
    Vertical
    Sloped
End Enum

<System.Runtime.InteropServices.Guid("41C87A72-C050-43EA-85F1-64C91FC25493")> _
    <Serializable()> _
Public Enum eBridgeCC6_15
    Design
    Investigation
End Enum

<System.Runtime.InteropServices.Guid("CE1ADA58-B0E8-4EA4-8DE9-FA4521940442")> _
    <Serializable()> _
Public Enum eBridgeCritDuctile
    SectionLimit
    RankedLimit
End Enum

<System.Runtime.InteropServices.Guid("EAE7A395-9588-4537-8BE3-640DCE2C51CB")> _
    <Serializable()> _
Public Enum eBridgeCriteriaSeismic
    NeedQuantValue
    NeedQualDesc
End Enum

<System.Runtime.InteropServices.Guid("EF9D08EE-4779-4240-97EC-774818CB5DA2")> _
    <Serializable()> _
Public Enum eBridgeCurrentZone
    ''' <summary>
    ''' Values follow position, not the zone label: Zone1 is 0, Zone2A is 1, Zone2B is 2, Zone3 is 3
    ''' and Zone4 is 4.
    ''' </summary>
    Zone1
    Zone2A
    Zone2B
    Zone3
    Zone4
End Enum

<System.Runtime.InteropServices.Guid("C86CA064-B6F7-4C5C-8B18-5DBB96B11617")> _
    <Serializable()> _
Public Enum eBridgeDCR
    ''' <summary>
    ''' Thirteen members, numbered from 0 for ETA_S through 12 for BETA_D.
    ''' </summary>
    ETA_S
    FI_BRC
    FI_BRF
    FI_BRS
    FI_COMV
    FI_COMC
    FI_FORV
    FI_FORC
    PHI_T
    PHI_V
    PHI_VC
    PHI_VT
    BETA_D
End Enum

<System.Runtime.InteropServices.Guid("F90C23C8-1FB4-4CA2-8034-FB9B1E003B8F")> _
    <Serializable()> _
Public Enum eBridgeDemandOutput
    ''' <summary>
    ''' Nineteen members, numbered from 0 for BottomMaxP through 18 for SumMz; the six Sum members
    ''' take 13 to 18.
    ''' </summary>
    BottomMaxP
    BottomMinP
    TopMaxP
    TopMinP
    TopVetical_1
    LeftHorizontal_1
    RightHorizontal_1
    CentroidAxial
    CentroidShear2
    CentroidShear3
    CentroidTorsion
    CentroidMoment2
    CentroidMoment3
    SumFx
    SumFy
    SumFz
    SumMx
    SumMy
    SumMz
End Enum

<System.Runtime.InteropServices.Guid("55EC9E46-3A3A-40F7-A313-2FCCC02E2F7D")> _
    <Serializable()> _
Public Enum eBridgeDNF
    DNF_False
    DNF_True
End Enum

<System.Runtime.InteropServices.Guid("B6C88A50-D764-43AA-8DE2-D73DF3EBED80")> _
    <Serializable()> _
Public Enum eBridgeDuctileCheck
    ''' <summary>
    ''' Same member names and values as eBridgeDNF. The names don't clash because each enum is its
    ''' own scope, and qualified references keep them apart.
    ''' </summary>
    DNF_False
    DNF_True
End Enum

<System.Runtime.InteropServices.Guid("7DA34BF7-D227-4526-85DF-147B083A460A")> _
    <Serializable()> _
Public Enum eBridgeESA
    GEQ
    EXC
    ADQ
    INS
End Enum

<System.Runtime.InteropServices.Guid("47E68A6F-F198-4566-9F79-6E13AD8128A4")> _
    <Serializable()> _
Public Enum eBridgeEuroconNationalAnnex
    ''' <summary>
    ''' Recommended is 0, so an unset field of this type reads as Recommended.
    ''' </summary>
    Recommended
    UK
    Norway
    Sweden
    Denmark
    Germany
End Enum

<System.Runtime.InteropServices.Guid("C1B71366-9B16-43B1-930B-A4ECBE2EBF2F")> _
    <Serializable()> _
Public Enum eBridgeEuroconSeismicStructSys
    Type_1
    Type_2
    Type_2A
    Type_2B
End Enum

<System.Runtime.InteropServices.Guid("91AB8DFE-6126-4026-91E0-0823848E333C")> _
    <Serializable()> _
Public Enum eBridgeEuroconSeismicZones
    Region_1
    Region_1A
    Region_1B
End Enum

<System.Runtime.InteropServices.Guid("1794c51a-e9e3-4ffe-93a0-0bb27a9244f9")> _
    <Serializable()> _
Public Enum eBridgeServiceLoadLimit
    Fy_Percent
    StrAnalysis
    CalcDesignRatio
    NA_Bottom
    LimitsPerCode
    C_3_10_1
    SBrace_DENR
End Enum

<System.Runtime.InteropServices.Guid("8A7AA924-707E-49AA-9366-6639D1E82DB8")> _
    <Serializable()> _
Public Enum eBridgePenalty
    ''' <summary>
    ''' The numbering runs against the severity wording: Very_High is 0 and Very_Low is 3, so a
    ''' numeric comparison ranks higher penalties lower.
    ''' </summary>
    Very_High
    High
    Low
    Very_Low
End Enum

<System.Runtime.InteropServices.Guid("B2B76E6C-1A78-479F-9247-2B54B81780AA")> _
    <Serializable()> _
Public Enum eBridgeSeismicPrescrBarC_7_9_2
    [FALSE]
    [TRUE]
End Enum

<System.Runtime.InteropServices.Guid("1FA55EC0-DE62-4324-8ECA-B95607576424")> _
    <Serializable()> _
Public Enum eBridgeSeismicShearCheckChapter8
    [FALSE]
    [TRUE]
End Enum

<System.Runtime.InteropServices.Guid("38206E69-C26D-4CC9-B4E4-F1BFCF6C8FC8")> _
    <Serializable()> _
Public Enum eBridgeSpliceCheck
    [FALSE]
    [TRUE]
End Enum

<System.Runtime.InteropServices.Guid("762DC8F7-380C-4CDE-A08F-1B3F7DB1AAA9")> _
    <Serializable()> _
Public Enum eBridgeSuppressWarning
    [FALSE]
    [TRUE]
End Enum

<System.Runtime.InteropServices.Guid("9B49F4FF-41C4-4185-B009-2A4C40CC1788")> _
    <Serializable()> _
Public Enum eBridgeTendonSetting
    Tendon_Detected
    Tendon_NOT_Detected
End Enum

<System.Runtime.InteropServices.Guid("92648D8E-19C5-4787-A318-7F42A34B874E")> _
    <Serializable()> _
Public Enum eBridgeTypeCriteria
    General
    Seismic
End Enum

<System.Runtime.InteropServices.Guid("1EA3BAF1-5838-410D-8673-96CD9BC7C1D6")> _
    <Serializable()> _
Public Enum eBridgeUseNSAGW
    [FALSE]
    [TRUE]
End Enum

<System.Runtime.InteropServices.Guid("C2D601FC-3D56-44EC-B819-D2E648ECC984")> _
    <Serializable()> _
Public Enum eBridgeWarningSteel
    ''' <summary>
    ''' NO_ERROR is 0, the default, so an uninitialised warning field reads as no warning.
    ''' </summary>
    NO_ERROR
    Warning_History
    Warning_Combo_Mismatch
End Enum

<System.Runtime.InteropServices.Guid("B549A65D-D371-4D55-B5FD-944C13E35CC6")> _
    <Serializable()> _
Public Enum eBridge110LiveLoad
    CheckAll
    PedLoadOnly
    PedLoadAndDeck
End Enum

''' <summary>
''' cDFRSX, like cBDRSX, declares no members.
''' </summary>
<System.Runtime.InteropServices.Guid("719a708e-67e8-4183-af3e-6219bbf86f51")> _
    Public Interface cDFRSX
End Interface
