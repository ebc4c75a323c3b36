' Declares result queries for girder cuts. A read-only BASConcBox2 property exposes the
' cBASConcBox2 queries, and two functions return force and longitudinal stress results as
' NumberResults plus ByRef arrays.
Imports System.Runtime.InteropServices

<Guid("da49a648-0f1c-4d74-a6b2-2dde62af2d8b")> _
Public Interface cBASConcBox2Result

	<DispId(1)> ReadOnly Property BASConcBox2() As cBASConcBox2
	''' <summary>
	''' Six Boolean flags choose which of F1 through M3 are requested. The LoadCase, StepType and
	''' StepNum arrays label the values returned in the force arrays.
	''' </summary>
	<DispId(2)> Function BridgeSuperCutForcesGirder(ByVal Name As System.String, ByVal CutIndex As System.Int32, ByVal GirderIndex As System.Int32, ByVal ResultF1 As System.Boolean, ByVal ResultF2 As System.Boolean, ByVal ResultF3 As System.Boolean, ByVal ResultM1 As System.Boolean, ByVal ResultM2 As System.Boolean, ByVal ResultM3 As System.Boolean, ByVal ResponseType As System.Int32, ByRef NumberResults As System.Int32, ByRef LoadCase As System.String(), ByRef StepType As System.String(), ByRef StepNum As System.Double(), ByRef F1 As System.Double(), ByRef F2 As System.Double(), ByRef F3 As System.Double(), ByRef M1 As System.Double(), ByRef M2 As System.Double(), ByRef M3 As System.Double()) As System.Int32
	<DispId(3)> Function BridgeSuperCutLongitStressGirder(ByVal Name As System.String, ByVal CutIndex As System.Int32, ByVal GirderIndex As System.Int32, ByVal StressAveraging As System.Double, ByVal PointIndex As System.Int32, ByRef NumberResults As System.Int32, ByRef LoadCase As System.String(), ByRef StepType As System.String(), ByRef StepNum As System.Double(), ByRef Stress As System.Double()) As System.Int32
End Interface
