''' <summary>
''' Names the kinds of wall-pier rebar layer with fixed integer values, each COM dispatch ID equal
''' to its value, under a fixed GUID so COM clients see a stable type.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("3616c9d5-bd64-4226-8164-f35a63a3ef42")> _
Public Enum eWallPierRebarLayerType
    ''' <summary>
    ''' Numbering starts at 1, so the default value 0 matches no named member.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(1)> Vertical_Distributed_MiddleZone_Eachface = 1
    <System.Runtime.InteropServices.DispIdAttribute(2)> Horizontal_Distributed_MiddleZone_Eachface = 2
    <System.Runtime.InteropServices.DispIdAttribute(3)> Vertical_Distributed_EndZoneI_Total = 3
    <System.Runtime.InteropServices.DispIdAttribute(4)> Vertical_Distributed_EndZoneJ_Total = 4
    <System.Runtime.InteropServices.DispIdAttribute(5)> Confinement_EndZoneI = 5
    <System.Runtime.InteropServices.DispIdAttribute(6)> Confinement_EndZoneJ = 6
    <System.Runtime.InteropServices.DispIdAttribute(7)> Diagonal_Each = 7
End Enum
