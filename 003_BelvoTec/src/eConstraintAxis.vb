' Offers four constraint axis choices valued 1 to 4, each equal to its DispId, so the 0 held by an
' unset variable matches none of them.
Option Explicit On
Option Strict On
Option Infer Off

<System.Runtime.InteropServices.Guid("3445D4B3-C9C8-4F3A-A1FE-DBDF64B4742D")>
Public Enum eConstraintAxis
	<System.Runtime.InteropServices.DispId(1)> X = 1
	<System.Runtime.InteropServices.DispId(2)> Y = 2
	<System.Runtime.InteropServices.DispId(3)> Z = 3
	<System.Runtime.InteropServices.DispId(4)> AutoAxis = 4
End Enum
