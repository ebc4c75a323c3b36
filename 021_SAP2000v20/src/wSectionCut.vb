' Wraps a section-cut interface and relays every call to ObjInner unchanged, returning the inner
' integer result. Cuts are defined by group or by quadrilateral corner arrays; GetCutInfo reports
' the group, type and count, and GetQuad reads one quadrilateral by number. The remaining pairs
' get and set local axes, result location and results side for a named cut. Getters return data
' through ByRef parameters and arrays filled by the inner call. Setters take scalars ByVal, but
' still pass arrays ByRef.
Option Strict Off
Option Explicit On
Friend Class wSectionCut
	Inherits cWrapper(Of cSectionCut)
	Implements cSectionCut
	''' <summary>
	''' The X, Y and Z arrays hold the corner coordinates of one quadrilateral. They are passed
	''' ByRef and forwarded as they are, without any length check here.
	''' </summary>
	Private Function AddQuad(ByVal Name As String, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double) As Integer Implements cSectionCut.AddQuad
		AddQuad = ObjInner.AddQuad(Name, X, Y, Z)
	End Function
	Private Function GetCutInfo(ByVal Name As String, ByRef GroupName As String, ByRef MyType As Integer, ByRef Num As Integer) As Integer Implements cSectionCut.GetCutInfo
		GetCutInfo = ObjInner.GetCutInfo(Name, GroupName, MyType, Num)
	End Function
	''' <summary>
	''' Thirteen arguments are forwarded in exactly the declared order. The line continuation splits
	''' the call but changes nothing, so keep the order if you edit either line.
	''' </summary>
	Private Function GetLocalAxesAdvancedAnalysis(ByVal Name As String, ByRef Active As Boolean, ByRef AxVectOpt As Integer, ByRef AxCSys As String, ByRef AxDir() As Integer, ByRef AxPt() As String, ByRef AxVect() As Double, ByRef Plane2 As Integer, ByRef PlVectOpt As Integer, ByRef PlCSys As String, ByRef PlDir() As Integer, ByRef PlPt() As String, ByRef PlVect() As Double) As Integer Implements cSectionCut.GetLocalAxesAdvancedAnalysis
		GetLocalAxesAdvancedAnalysis = ObjInner.GetLocalAxesAdvancedAnalysis(Name, Active, AxVectOpt, AxCSys, AxDir, AxPt, AxVect, Plane2, PlVectOpt, PlCSys, PlDir, _
		PlPt, PlVect)
	End Function
	''' <summary>
	''' The coordinates are declared and forwarded in Z, Y, X order, not X, Y, Z. Swapping them here
	''' would silently exchange the caller's outputs.
	''' </summary>
	Private Function GetLocalAxesAnalysis(ByVal Name As String, ByRef Z As Double, ByRef Y As Double, ByRef X As Double, ByRef IsAdvanced As Boolean) As Integer Implements cSectionCut.GetLocalAxesAnalysis
		GetLocalAxesAnalysis = ObjInner.GetLocalAxesAnalysis(Name, Z, Y, X, IsAdvanced)
	End Function
	Private Function GetLocalAxesAngleDesign(ByVal Name As String, ByRef Angle As Double) As Integer Implements cSectionCut.GetLocalAxesAngleDesign
		GetLocalAxesAngleDesign = ObjInner.GetLocalAxesAngleDesign(Name, Angle)
	End Function
	''' <summary>
	''' NumberNames and MyName are both written by the inner call and returned through ByRef.
	''' </summary>
	Private Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cSectionCut.GetNameList
		GetNameList = ObjInner.GetNameList(NumberNames, MyName)
	End Function
	''' <summary>
	''' Num selects which quadrilateral to read, and the coordinate arrays receive its corners.
	''' </summary>
	Private Function GetQuad(ByVal Name As String, ByVal Num As Integer, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double) As Integer Implements cSectionCut.GetQuad
		GetQuad = ObjInner.GetQuad(Name, Num, X, Y, Z)
	End Function
	''' <summary>
	''' IsDefault and the coordinates all come back from the inner call.
	''' </summary>
	Private Function GetResultLocation(ByVal Name As String, ByRef IsDefault As Boolean, ByRef X As Double, ByRef Y As Double, ByRef Z As Double) As Integer Implements cSectionCut.GetResultLocation
		GetResultLocation = ObjInner.GetResultLocation(Name, IsDefault, X, Y, Z)
	End Function
	Private Function GetResultsSide(ByVal Name As String, ByRef Side As Integer) As Integer Implements cSectionCut.GetResultsSide
		GetResultsSide = ObjInner.GetResultsSide(Name, Side)
	End Function
	Private Function SetByGroup(ByVal Name As String, ByVal GroupName As String, ByVal MyType As Integer) As Integer Implements cSectionCut.SetByGroup
		SetByGroup = ObjInner.SetByGroup(Name, GroupName, MyType)
	End Function
	''' <summary>
	''' Combines SetByGroup's arguments with corner arrays, and forwards them in the declared order.
	''' </summary>
	Private Function SetByQuad(ByVal Name As String, ByVal GroupName As String, ByVal MyType As Integer, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double) As Integer Implements cSectionCut.SetByQuad
		SetByQuad = ObjInner.SetByQuad(Name, GroupName, MyType, X, Y, Z)
	End Function
	''' <summary>
	''' Active and the option and system values go in ByVal, while the direction, point and vector
	''' arrays stay ByRef, as in the getter.
	''' </summary>
	Private Function SetLocalAxesAdvancedAnalysis(ByVal Name As String, ByVal Active As Boolean, ByVal AxVectOpt As Integer, ByVal AxCSys As String, ByRef AxDir() As Integer, ByRef AxPt() As String, ByRef AxVect() As Double, ByVal Plane2 As Integer, ByVal PlVectOpt As Integer, ByVal PlCSys As String, ByRef PlDir() As Integer, ByRef PlPt() As String, ByRef PlVect() As Double) As Integer Implements cSectionCut.SetLocalAxesAdvancedAnalysis
		SetLocalAxesAdvancedAnalysis = ObjInner.SetLocalAxesAdvancedAnalysis(Name, Active, AxVectOpt, AxCSys, AxDir, AxPt, AxVect, Plane2, PlVectOpt, PlCSys, _
		PlDir, PlPt, PlVect)
	End Function
	''' <summary>
	''' Lower-case z, y, x keep the same reversed order as GetLocalAxesAnalysis.
	''' </summary>
	Private Function SetLocalAxesAnalysis(ByVal Name As String, ByVal z As Double, ByVal y As Double, ByVal x As Double) As Integer Implements cSectionCut.SetLocalAxesAnalysis
		SetLocalAxesAnalysis = ObjInner.SetLocalAxesAnalysis(Name, z, y, x)
	End Function
	Private Function SetLocalAxesAngleDesign(ByVal Name As String, ByVal Angle As Double) As Integer Implements cSectionCut.SetLocalAxesAngleDesign
		SetLocalAxesAngleDesign = ObjInner.SetLocalAxesAngleDesign(Name, Angle)
	End Function
	''' <summary>
	''' If X, Y or Z is omitted, 0 is filled in here before forwarding, so the inner call always
	''' gets three numbers whatever IsDefault is.
	''' </summary>
	Private Function SetResultLocation(ByVal Name As String, ByVal IsDefault As Boolean, Optional ByVal X As Double = 0, Optional ByVal Y As Double = 0, Optional ByVal Z As Double = 0) As Integer Implements cSectionCut.SetResultLocation
		SetResultLocation = ObjInner.SetResultLocation(Name, IsDefault, X, Y, Z)
	End Function
	''' <summary>
	''' Side is forwarded as a bare integer; no range is checked in this wrapper.
	''' </summary>
	Private Function SetResultsSide(ByVal Name As String, ByVal Side As Integer) As Integer Implements cSectionCut.SetResultsSide
		SetResultsSide = ObjInner.SetResultsSide(Name, Side)
	End Function
	''' <summary>
	''' Both constructors only pass their argument to cWrapper; this class keeps no state of its
	''' own.
	''' </summary>
	Sub New(ByVal innerObject As Object)
		MyBase.New(innerObject)
	End Sub
	Sub New(ByVal channelName As String)
		MyBase.New(channelName)
	End Sub
End Class
