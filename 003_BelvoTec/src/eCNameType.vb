' Marks a name as either LoadCase, value 0 and therefore the default of an unset variable, or
' LoadCombo, value 1.
Option Explicit On
Option Strict On
Option Infer Off

<System.Runtime.InteropServices.Guid("3390906C-1B80-4D0A-887E-F61EEB54C7FC")>
Public Enum eCNameType
	<System.Runtime.InteropServices.DispId(1)> LoadCase = 0
	<System.Runtime.InteropServices.DispId(2)> LoadCombo = 1
End Enum
