' Forwards section cut calls to the inner object and returns its integer result. Delete is the
' exception: it is gated by a version check and returns -99 without any inner call when that check
' returns True. Cuts are defined either by group alone or by group plus quadrilateral corner
' arrays, and then have their local axes, result location and results side set or read.
Option Explicit On
Imports System.Runtime.CompilerServices
Friend Class wSectionCut
	Inherits cWrapper(Of BelvoTec.cSectionCut)
	Implements cSectionCut
	''' <summary>
	''' The corner coordinates travel as three separate arrays, one per axis, and are not checked
	''' against each other here.
	''' </summary>
	Private Function cSectionCut_AddQuad(Name As String, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double) As Integer Implements cSectionCut.AddQuad
		Return ObjInner.AddQuad(Name, X, Y, Z)
	End Function
	Private Function cSectionCut_Delete(Name As String) As Integer Implements cSectionCut.Delete
		' When CheckVersionMethod returns True, the cut is left in place and the caller receives
		' -99 instead of an inner result.
		If (CheckVersionMethod(1.019, 1.019, 1.019, 0, 0)) Then
			Return -99
		End If
		Return ObjInner.Delete(Name)
	End Function
	Private Function cSectionCut_GetCutInfo(Name As String, ByRef GroupName As String, ByRef MyType As Integer, ByRef Num As Integer) As Integer Implements cSectionCut.GetCutInfo
		Return ObjInner.GetCutInfo(Name, GroupName, MyType, Num)
	End Function
	''' <summary>
	''' Thirteen arguments are forwarded in order. The axis group (Ax...) and the plane group
	''' (Pl...) have identical types, so swapping one group for the other would compile but return
	''' wrong data.
	''' </summary>
	Private Function cSectionCut_GetLocalAxesAdvancedAnalysis(Name As String, ByRef Active As Boolean, ByRef AxVectOpt As Integer, ByRef AxCSys As String, ByRef AxDir() As Integer, ByRef AxPt() As String, ByRef AxVect() As Double, ByRef Plane2 As Integer, ByRef PlVectOpt As Integer, ByRef PlCSys As String, ByRef PlDir() As Integer, ByRef PlPt() As String, ByRef PlVect() As Double) As Integer Implements cSectionCut.GetLocalAxesAdvancedAnalysis
		Return ObjInner.GetLocalAxesAdvancedAnalysis(Name, Active, AxVectOpt, AxCSys, AxDir, AxPt, AxVect, Plane2, PlVectOpt, PlCSys, PlDir, PlPt, PlVect)
	End Function
	''' <summary>
	''' The angles are ordered z, y, x, and SetLocalAxesAnalysis uses the same order. IsAdvanced is
	''' returned only by this getter.
	''' </summary>
	Private Function cSectionCut_GetLocalAxesAnalysis(Name As String, ByRef z As Double, ByRef y As Double, ByRef x As Double, ByRef IsAdvanced As Boolean) As Integer Implements cSectionCut.GetLocalAxesAnalysis
		Return ObjInner.GetLocalAxesAnalysis(Name, z, y, x, IsAdvanced)
	End Function
	Private Function cSectionCut_GetLocalAxesAngleDesign(Name As String, ByRef Angle As Double) As Integer Implements cSectionCut.GetLocalAxesAngleDesign
		Return ObjInner.GetLocalAxesAngleDesign(Name, Angle)
	End Function
	Private Function cSectionCut_GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cSectionCut.GetNameList
		Return ObjInner.GetNameList(NumberNames, MyName)
	End Function
	''' <summary>
	''' Num is passed by value as an input, alongside the X, Y and Z outputs. GetCutInfo also
	''' returns a Num value.
	''' </summary>
	Private Function cSectionCut_GetQuad(Name As String, Num As Integer, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double) As Integer Implements cSectionCut.GetQuad
		Return ObjInner.GetQuad(Name, Num, X, Y, Z)
	End Function
	Private Function cSectionCut_GetResultLocation(Name As String, ByRef IsDefault As Boolean, ByRef X As Double, ByRef Y As Double, ByRef Z As Double) As Integer Implements cSectionCut.GetResultLocation
		Return ObjInner.GetResultLocation(Name, IsDefault, X, Y, Z)
	End Function
	Private Function cSectionCut_GetResultsSide(Name As String, ByRef Side As Integer) As Integer Implements cSectionCut.GetResultsSide
		Return ObjInner.GetResultsSide(Name, Side)
	End Function
	Private Function cSectionCut_SetByGroup(Name As String, GroupName As String, MyType As Integer) As Integer Implements cSectionCut.SetByGroup
		Return ObjInner.SetByGroup(Name, GroupName, MyType)
	End Function
	Private Function cSectionCut_SetByQuad(Name As String, GroupName As String, MyType As Integer, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double) As Integer Implements cSectionCut.SetByQuad
		Return ObjInner.SetByQuad(Name, GroupName, MyType, X, Y, Z)
	End Function
	Private Function cSectionCut_SetLocalAxesAdvancedAnalysis(Name As String, Active As Boolean, AxVectOpt As Integer, AxCSys As String, ByRef AxDir() As Integer, ByRef AxPt() As String, ByRef AxVect() As Double, Plane2 As Integer, PlVectOpt As Integer, PlCSys As String, ByRef PlDir() As Integer, ByRef PlPt() As String, ByRef PlVect() As Double) As Integer Implements cSectionCut.SetLocalAxesAdvancedAnalysis
		Return ObjInner.SetLocalAxesAdvancedAnalysis(Name, Active, AxVectOpt, AxCSys, AxDir, AxPt, AxVect, Plane2, PlVectOpt, PlCSys, PlDir, PlPt, PlVect)
	End Function
	Private Function cSectionCut_SetLocalAxesAnalysis(Name As String, z As Double, y As Double, x As Double) As Integer Implements cSectionCut.SetLocalAxesAnalysis
		Return ObjInner.SetLocalAxesAnalysis(Name, z, y, x)
	End Function
	Private Function cSectionCut_SetLocalAxesAngleDesign(Name As String, Angle As Double) As Integer Implements cSectionCut.SetLocalAxesAngleDesign
		Return ObjInner.SetLocalAxesAngleDesign(Name, Angle)
	End Function
	''' <summary>
	''' Omitted X, Y and Z are forwarded as 0 whatever IsDefault is, so the inner call always
	''' receives three coordinates.
	''' </summary>
	Private Function cSectionCut_SetResultLocation(Name As String, IsDefault As Boolean, Optional X As Double = 0, Optional Y As Double = 0, Optional Z As Double = 0) As Integer Implements cSectionCut.SetResultLocation
		Return ObjInner.SetResultLocation(Name, IsDefault, X, Y, Z)
	End Function
	Private Function cSectionCut_SetResultsSide(Name As String, Side As Integer) As Integer Implements cSectionCut.SetResultsSide
		Return ObjInner.SetResultsSide(Name, Side)
	End Function
	''' <summary>
	''' The constructor passes the inner object and version to the base, which Delete's version
	''' check relies on.
	''' </summary>
	Public Sub New(objInner As Object, version As Double)
		MyBase.New(objInner, version) 
	End Sub
End Class
