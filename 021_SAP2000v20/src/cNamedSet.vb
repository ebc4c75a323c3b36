' Declares the COM contract for named joint response spectrum sets. It has one getter and one
' setter, which cover the same fields in the same order, so output from the getter lines up with
' the setter's inputs.
Option Strict Off
Option Explicit On

<System.Runtime.InteropServices.Guid("13c5ca2c-12f0-457e-a2a5-2d52ae2561d5")> _
Public Interface cNamedSet

	<System.Runtime.InteropServices.DispId(1)> Function GetJointRespSpec(ByVal Name As String, ByRef LoadCase As String, ByRef NumberJoints As Integer, ByRef JointNames() As String, ByRef CoordSys As String, ByRef Direction As Integer, ByRef Abscissa As Integer, ByRef Ordinate As Integer, ByRef DefaultFreq As Boolean, ByRef StructuralFreq As Boolean, ByRef NumberUserFreq As Integer, ByRef UserFreqValues() As Double, ByRef NumberDampValues As Integer, ByRef DampingValues() As Double, ByRef AbscissaPlotType As Integer, ByRef SpectrumWidening As Double, ByRef OrdinatePlotType As Integer, ByRef OrdinateScaleFactor As Double) As Integer

	''' <summary>
	''' NumberJoints, NumberUserFreq and NumberDampValues are passed ByVal beside their ByRef
	''' arrays. The last four fields are optional in the setter but ByRef outputs in the getter, and
	''' their numeric defaults are compiled into each caller.
	''' </summary>
	<System.Runtime.InteropServices.DispId(2)> Function SetJointRespSpec(ByVal Name As String, ByVal LoadCase As String, ByVal NumberJoints As Integer, ByRef JointNames() As String, ByVal CoordSys As String, ByVal Direction As Integer, ByVal Abscissa As Integer, ByVal Ordinate As Integer, ByVal DefaultFreq As Boolean, ByVal StructuralFreq As Boolean, ByVal NumberUserFreq As Integer, ByRef UserFreqValues() As Double, ByVal NumberDampValues As Integer, ByRef DampingValues() As Double, Optional ByVal AbscissaPlotType As Integer = 2, Optional ByVal SpectrumWidening As Double = 0.0, Optional ByVal OrdinatePlotType As Integer = 1, Optional ByVal OrdinateScaleFactor As Double = 1.0) As Integer

End Interface
