' Groups the named assignment interfaces in four read-only properties: the area, cable and frame
' modifier interfaces and the frame release interface. It declares no methods of its own.
Option Strict Off
Option Explicit On

<System.Runtime.InteropServices.Guid("21ad69f1-68ee-4d4a-8e2a-5988679871c8")> _
Public Interface cNamedAssign

	<System.Runtime.InteropServices.DispId(1)> ReadOnly Property ModifierArea() As cModifierArea

	<System.Runtime.InteropServices.DispId(2)> ReadOnly Property ModifierCable() As cModifierCable

	<System.Runtime.InteropServices.DispId(3)> ReadOnly Property ModifierFrame() As cModifierFrame

	<System.Runtime.InteropServices.DispId(4)> ReadOnly Property ReleaseFrame() As cReleaseFrame

End Interface
