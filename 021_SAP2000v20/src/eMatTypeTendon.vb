' Lists tendon material grades for COM callers, with values equal to their DispIds.
Option Strict On
Option Explicit On


Imports System.Runtime.InteropServices

<Guid("b85322e3-ba8c-4a73-ba44-70c19b3d97db")> _
Public Enum eMatTypeTendon
    <DispId(1)> ASTM_A416Gr250 = 1
    <DispId(2)> ASTM_A416Gr270 = 2
End Enum
