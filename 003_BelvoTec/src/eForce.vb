' Lists force unit choices valued 0 to 6, each with a DispId one higher. NotApplicable is 0, so an
' unset variable reads as no unit rather than as an undefined value.
Option Explicit On
Option Strict On
Option Infer Off

<System.Runtime.InteropServices.Guid("A26E5CB2-402B-40E0-A446-D5F4D08EBEC9")>
Public Enum eForce
    <System.Runtime.InteropServices.DispId(1)> NotApplicable = 0

    <System.Runtime.InteropServices.DispId(2)> lb = 1
    <System.Runtime.InteropServices.DispId(3)> kip = 2
    <System.Runtime.InteropServices.DispId(4)> N = 3
    <System.Runtime.InteropServices.DispId(5)> kN = 4
    <System.Runtime.InteropServices.DispId(6)> kgf = 5
    <System.Runtime.InteropServices.DispId(7)> tonf = 6
End Enum
