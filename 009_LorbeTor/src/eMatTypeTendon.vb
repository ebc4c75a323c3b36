' Lists two tendon material grades as COM-visible enum values, each value matching its dispatch
' ID.
Imports System.Runtime.InteropServices

<System.Runtime.InteropServices.GuidAttribute("f58f66db-183b-47bd-9914-6ff9d9a98694")>  _
Public Enum eMatTypeTendon
    <System.Runtime.InteropServices.DispIdAttribute(1)> ASTM_A416Gr250 = 1
    <System.Runtime.InteropServices.DispIdAttribute(2)> ASTM_A416Gr270 = 2
End Enum
