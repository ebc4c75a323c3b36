''' <summary>
''' Object kinds exposed to COM; Solid's value is 6 while its dispatch ID is 4, so the values skip 4
''' and 5.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("e42391df-d878-4691-aaef-339ee7d84b3a")> _
Public Enum eObjType
    <System.Runtime.InteropServices.DispIdAttribute(1)> Point = 1
    <System.Runtime.InteropServices.DispIdAttribute(2)> Frame = 2
    <System.Runtime.InteropServices.DispIdAttribute(3)> Area = 3
    <System.Runtime.InteropServices.DispIdAttribute(4)> Solid = 6
End Enum
