''' <summary>
''' Unit systems exposed to COM under a fixed GUID, numbered 1 to 16, with each value equal to its
''' dispatch ID. Each name joins a force unit, a length unit and a temperature letter: F for the lb
''' and kip sets and C for the rest, matching eTemperature's F and C members. The cm sets sit at 13
''' to 16, after the mm and m pairs, so the values do not follow length order.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("324d1bd6-9d8f-4c3a-b99e-054e5e581616")> _
Public Enum eUnits
    <System.Runtime.InteropServices.DispIdAttribute(1)> lb_in_F = 1
    <System.Runtime.InteropServices.DispIdAttribute(2)> lb_ft_F = 2
    <System.Runtime.InteropServices.DispIdAttribute(3)> kip_in_F = 3
    <System.Runtime.InteropServices.DispIdAttribute(4)> kip_ft_F = 4
    <System.Runtime.InteropServices.DispIdAttribute(5)> kN_mm_C = 5
    <System.Runtime.InteropServices.DispIdAttribute(6)> kN_m_C = 6
    <System.Runtime.InteropServices.DispIdAttribute(7)> kgf_mm_C = 7
    <System.Runtime.InteropServices.DispIdAttribute(8)> kgf_m_C = 8
    <System.Runtime.InteropServices.DispIdAttribute(9)> N_mm_C = 9
    <System.Runtime.InteropServices.DispIdAttribute(10)> N_m_C = 10
    <System.Runtime.InteropServices.DispIdAttribute(11)> Ton_mm_C = 11
    <System.Runtime.InteropServices.DispIdAttribute(12)> Ton_m_C = 12
    <System.Runtime.InteropServices.DispIdAttribute(13)> kN_cm_C = 13
    <System.Runtime.InteropServices.DispIdAttribute(14)> kgf_cm_C = 14
    <System.Runtime.InteropServices.DispIdAttribute(15)> N_cm_C = 15
    <System.Runtime.InteropServices.DispIdAttribute(16)> Ton_cm_C = 16
End Enum
