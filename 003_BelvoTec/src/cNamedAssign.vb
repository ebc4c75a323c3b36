' Groups four interfaces behind ReadOnly properties, so one object gives access to the three
' modifier collections and cReleaseFrame.
Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices
<Guid("0128C180-527F-4131-A7AB-3A16631006DF")> _
Public Interface cNamedAssign
	
	<DispId(1)> ReadOnly Property ModifierArea() As cModifierArea
	<DispId(2)> ReadOnly Property ModifierCable() As cModifierCable
	<DispId(3)> ReadOnly Property ModifierFrame() As cModifierFrame
	<DispId(4)> ReadOnly Property ReleaseFrame() As cReleaseFrame
	
End Interface
