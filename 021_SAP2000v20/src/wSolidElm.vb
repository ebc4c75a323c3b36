' Exposes solid elements through the cSolidElm interface by forwarding each call to ObjInner,
' inherited from cWrapper(Of cSolidElm), with the same arguments in the same order, and returning
' the inner integer result untouched. The implementing methods are Private, so they are reachable
' only through a cSolidElm reference. ByRef scalars and arrays pass straight through, so values
' and arrays produced by the inner object reach the caller directly. Both constructors only hand
' their argument to the base class.
Imports System
Imports System.Runtime.InteropServices
Class wSolidElm
	Inherits cWrapper(Of cSolidElm)
	Implements cSolidElm
	#Region "Methods"
	Private Function Count() As Integer Implements cSolidElm.Count
		Return ObjInner.Count()
	End Function
	''' <summary>
	''' ItemTypeElm defaults to eItemTypeElm.Element here and is always forwarded explicitly; X, Y
	''' and Z are all Double arrays, so their order must match the inner signature.
	''' </summary>
	Private Function GetLoadGravity(ByVal Name As String, ByRef NumberItems As Integer, ByRef SolidName() As String, ByRef LoadPat() As String, ByRef CSys() As String, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double, Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer Implements cSolidElm.GetLoadGravity
		Return ObjInner.GetLoadGravity(Name,NumberItems,SolidName,LoadPat,CSys,X,Y,Z,ItemTypeElm)
	End Function
	''' <summary>
	''' SolidName, LoadPat and PatternName are all String arrays, so a reordering among them would
	''' compile and silently mix up names.
	''' </summary>
	Private Function GetLoadPorePressure(ByVal Name As String, ByRef NumberItems As Integer, ByRef SolidName() As String, ByRef LoadPat() As String, ByRef Value() As Double, ByRef PatternName() As String, Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer Implements cSolidElm.GetLoadPorePressure
		Return ObjInner.GetLoadPorePressure(Name,NumberItems,SolidName,LoadPat,Value,PatternName,ItemTypeElm)
	End Function
	''' <summary>
	''' Component (Integer) and Value (Double) are returned as separate parallel arrays, alongside
	''' the name arrays, all written by the inner call.
	''' </summary>
	Private Function GetLoadStrain(ByVal Name As String, ByRef NumberItems As Integer, ByRef SolidName() As String, ByRef LoadPat() As String, ByRef Component() As Integer, ByRef Value() As Double, ByRef PatternName() As String, Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer Implements cSolidElm.GetLoadStrain
		Return ObjInner.GetLoadStrain(Name,NumberItems,SolidName,LoadPat,Component,Value,PatternName,ItemTypeElm)
	End Function
	''' <summary>
	''' Face is an Integer array forwarded in the same position as Component in GetLoadStrain; the
	''' rest follows the same pass-through pattern.
	''' </summary>
	Private Function GetLoadSurfacePressure(ByVal Name As String, ByRef NumberItems As Integer, ByRef SolidName() As String, ByRef LoadPat() As String, ByRef Face() As Integer, ByRef Value() As Double, ByRef PatternName() As String, Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer Implements cSolidElm.GetLoadSurfacePressure
		Return ObjInner.GetLoadSurfacePressure(Name,NumberItems,SolidName,LoadPat,Face,Value,PatternName,ItemTypeElm)
	End Function
	Private Function GetLoadTemperature(ByVal Name As String, ByRef NumberItems As Integer, ByRef SolidName() As String, ByRef LoadPat() As String, ByRef Value() As Double, ByRef PatternName() As String, Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer Implements cSolidElm.GetLoadTemperature
		Return ObjInner.GetLoadTemperature(Name,NumberItems,SolidName,LoadPat,Value,PatternName,ItemTypeElm)
	End Function
	Private Function GetLocalAxes(ByVal Name As String, ByRef A As Double, ByRef B As Double, ByRef C As Double) As Integer Implements cSolidElm.GetLocalAxes
		Return ObjInner.GetLocalAxes(Name,A,B,C)
	End Function
	''' <summary>
	''' Both Temp and PatternName are outputs written back ByRef; nothing is read from them before
	''' the call.
	''' </summary>
	Private Function GetMatTemp(ByVal Name As String, ByRef Temp As Double, ByRef PatternName As String) As Integer Implements cSolidElm.GetMatTemp
		Return ObjInner.GetMatTemp(Name,Temp,PatternName)
	End Function
	Private Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cSolidElm.GetNameList
		Return ObjInner.GetNameList(NumberNames,MyName)
	End Function
	''' <summary>
	''' Unlike the point element's GetObj, only the object name comes back in Obj; no object type is
	''' returned.
	''' </summary>
	Private Function GetObj(ByVal Name As String, ByRef Obj As String) As Integer Implements cSolidElm.GetObj
		Return ObjInner.GetObj(Name,Obj)
	End Function
	''' <summary>
	''' Point is ByRef, so an array the inner object builds replaces the caller's array.
	''' </summary>
	Private Function GetPoints(ByVal Name As String, ByRef Point() As String) As Integer Implements cSolidElm.GetPoints
		Return ObjInner.GetPoints(Name,Point)
	End Function
	Private Function GetProperty(ByVal Name As String, ByRef PropName As String) As Integer Implements cSolidElm.GetProperty
		Return ObjInner.GetProperty(Name,PropName)
	End Function
	Private Function GetTransformationMatrix(ByVal Name As String, ByRef Value() As Double) As Integer Implements cSolidElm.GetTransformationMatrix
		Return ObjInner.GetTransformationMatrix(Name,Value)
	End Function
	#End Region
	''' <summary>
	''' Passes objInner unchanged to the cWrapper base constructor; no type check happens here.
	''' </summary>
	Public Sub New(ByVal objInner As Object)
		MyBase.New(objInner)
	End Sub
	''' <summary>
	''' Passes a channel name to the base instead of an object; its use is left entirely to
	''' cWrapper.
	''' </summary>
	Public Sub New(ByVal channelName As String)
		MyBase.New(channelName)
	End Sub
End Class
