' Lists length unit choices valued 0 to 6, each with a DispId one higher. NotApplicable is 0, so
' an unset variable reads as no unit.
Option Explicit On
Option Strict On
Option Infer Off

<System.Runtime.InteropServices.Guid("0438E7FB-6201-4229-9625-C1EB34CBFBA5")>
Public Enum eLength
    <System.Runtime.InteropServices.DispId(1)> NotApplicable = 0

    <System.Runtime.InteropServices.DispId(2)> inch = 1
    <System.Runtime.InteropServices.DispId(3)> ft = 2
    <System.Runtime.InteropServices.DispId(4)> micron = 3
    <System.Runtime.InteropServices.DispId(5)> mm = 4
    <System.Runtime.InteropServices.DispId(6)> cm = 5
    <System.Runtime.InteropServices.DispId(7)> m = 6
End Enum
