' Holds three enumerations for hinge distribution, hinge length overwrite and hinge location
' choices. In all three the values start at 1 and equal their DispId, so the 0 held by an unset
' variable matches no member in any of them.
Option Explicit On
Option Strict On
Option Infer Off

<System.Runtime.InteropServices.Guid("3664a219-ccf5-4bba-83d0-b5d87dafd9ae")>
Public Enum eHingeDistributionType
    <System.Runtime.InteropServices.DispId(1)> NonlinearBeamColumn = 1

    <System.Runtime.InteropServices.DispId(2)> DistributedPlasticity = 2
    <System.Runtime.InteropServices.DispId(3)> EqualSpacing = 3
    <System.Runtime.InteropServices.DispId(4)> ContinuousSupport = 4
    <System.Runtime.InteropServices.DispId(5)> UserDefined = 5
End Enum

<System.Runtime.InteropServices.Guid("c9ee7d4d-da5e-4211-a20d-e48a3a18a19d")>
Public Enum eHingeLengthOverwriteType
    ''' <summary>
    ''' None is 1, not 0, so a zero value is distinct from None and is not a listed choice.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(1)> None = 1

    <System.Runtime.InteropServices.DispId(2)> Absolute = 2
    <System.Runtime.InteropServices.DispId(3)> Relative = 3
End Enum

<System.Runtime.InteropServices.Guid("12ce20fd-e3a5-42c7-ac2c-30b61c2447eb")>
Public Enum eHingeLocationType
    <System.Runtime.InteropServices.DispId(1)> RelativeDistance = 1

    <System.Runtime.InteropServices.DispId(2)> OffsetFromIEnd = 2
    <System.Runtime.InteropServices.DispId(3)> OffsetFromJEnd = 3
End Enum
