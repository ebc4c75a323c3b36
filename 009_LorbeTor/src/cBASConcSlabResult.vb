Imports System.Runtime.InteropServices

''' <summary>
''' The fixed GUID gives this interface a stable COM identity, so changing it breaks clients already
''' bound to the old value.
''' </summary>
<Guid("a374a9c3-65d2-465d-9c98-a8cfb5734555")> _
Public Interface cBASConcSlabResult

	''' <summary>
	''' Dispatch ID 1; the function below uses 2, and late-bound callers find each member by these
	''' distinct IDs.
	''' </summary>
	<DispId(1)> ReadOnly Property BASConcSlab() As cBASConcSlab
	''' <summary>
	''' Unlike BridgeSuperCutLongitStressGirder, this takes no GirderIndex and no StressAveraging.
	''' </summary>
	<DispId(2)> Function BridgeSuperCutLongitStress(ByVal Name As System.String, ByVal CutIndex As System.Int32, ByVal PointIndex As System.Int32, ByRef NumberResults As System.Int32, ByRef LoadCase As System.String(), ByRef StepType As System.String(), ByRef StepNum As System.Double(), ByRef Stress As System.Double()) As System.Int32
End Interface
