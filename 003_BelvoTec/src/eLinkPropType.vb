' Lists link property kinds valued 1 to 14 without gaps, each equal to its DispId, so the 0 held
' by an unset variable names no member.
Option Explicit On
Option Strict On
Option Infer Off

<System.Runtime.InteropServices.Guid("3BBE62F5-4EF1-4F0B-AEDE-02DBD383FD04")>
Public Enum eLinkPropType
	<System.Runtime.InteropServices.DispId(1)> Linear = 1
	<System.Runtime.InteropServices.DispId(2)> Damper = 2
	<System.Runtime.InteropServices.DispId(3)> Gap = 3
	<System.Runtime.InteropServices.DispId(4)> Hook = 4
	<System.Runtime.InteropServices.DispId(5)> PlasticWen = 5
	''' <summary>
	''' Isolator1 and Isolator2 sit at 6 and 7, but Isolator3 and Isolator4 sit at 10 and 11, so the
	''' isolator kinds do not form one value range.
	''' </summary>
	<System.Runtime.InteropServices.DispId(6)> Isolator1 = 6
	<System.Runtime.InteropServices.DispId(7)> Isolator2 = 7
	<System.Runtime.InteropServices.DispId(8)> MultilinearElastic = 8
	<System.Runtime.InteropServices.DispId(9)> MultilinearPlastic = 9
	<System.Runtime.InteropServices.DispId(10)> Isolator3 = 10
	<System.Runtime.InteropServices.DispId(11)> Isolator4 = 11
	''' <summary>
	''' The damper variants take 12 to 14, separate from Damper at 2.
	''' </summary>
	<System.Runtime.InteropServices.DispId(12)> DamperLinearExponential = 12
	<System.Runtime.InteropServices.DispId(13)> DamperBilinear = 13
	<System.Runtime.InteropServices.DispId(14)> DamperFrictionSpring = 14
End Enum
