' Forwards calls on cGenDispl definitions to the inner object held by the cWrapper base and
' returns its integer status. Those calls add, rename, delete, set type and assign points with
' scale factors. Point counts and per-point component arrays come back through ByRef parameters
' passed straight through. The class holds no state of its own.
Option Strict Off
Option Explicit On
Friend Class wGenDispl
    Inherits cWrapper(Of cGenDispl)
    Implements cGenDispl

	Public Function Add(Name As String, MyType As Integer) As Integer Implements cGenDispl.Add
		Add = ObjInner.Add(Name, MyType)
	End Function

	Public Function ChangeName(Name As String, NewName As String) As Integer Implements cGenDispl.ChangeName
		ChangeName = ObjInner.ChangeName(Name, NewName)
	End Function

	Public Function Count() As Integer Implements cGenDispl.Count
		Count = ObjInner.Count
	End Function

	''' <summary>
	''' The point count is written to the ByRef Count parameter, and the function's own return is
	''' the inner status code. Count above is different: its return is the inner Count result
	''' itself.
	''' </summary>
	Public Function CountPoint(Name As String, ByRef Count As Integer) As Integer Implements cGenDispl.CountPoint
		CountPoint = ObjInner.CountPoint(Name, Count)
	End Function

	Public Function Delete(Name As String) As Integer Implements cGenDispl.Delete
		Delete = ObjInner.Delete(Name)
	End Function

	Public Function DeletePoint(Name As String, PointName As String) As Integer Implements cGenDispl.DeletePoint
		DeletePoint = ObjInner.DeletePoint(Name, PointName)
	End Function

	Public Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cGenDispl.GetNameList
		GetNameList = ObjInner.GetNameList(NumberNames, MyName)
	End Function

	''' <summary>
	''' NumberItems and all seven arrays, names plus six components, come back ByRef exactly as the
	''' inner call fills them.
	''' </summary>
	Public Function GetPoint(Name As String, ByRef NumberItems As Integer, ByRef PointName() As String, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer Implements cGenDispl.GetPoint
		GetPoint = ObjInner.GetPoint(Name, NumberItems, PointName, U1, U2, U3, R1, R2, R3)
	End Function

	Public Function GetTypeOAPI(name As String, ByRef MyType As Integer) As Integer Implements cGenDispl.GetTypeOAPI
		GetTypeOAPI = ObjInner.GetTypeOAPI(name, MyType)
	End Function

	''' <summary>
	''' SF is forwarded ByRef, so the inner call works on the caller's own array reference.
	''' </summary>
	Public Function SetPoint(Name As String, PointName As String, ByRef SF() As Double) As Integer Implements cGenDispl.SetPoint
		SetPoint = ObjInner.SetPoint(Name, PointName, SF)
	End Function

	''' <summary>
	''' SetType and SetTypeOAPI forward to separate inner members, and neither is routed through the
	''' other here.
	''' </summary>
	Public Function SetType(Name As String, MyType As Integer) As Integer Implements cGenDispl.SetType
		SetType = ObjInner.SetType(Name, MyType)
	End Function

	Public Function SetTypeOAPI(Name As String, MyType As Integer) As Integer Implements cGenDispl.SetTypeOAPI
		SetTypeOAPI = ObjInner.SetTypeOAPI(Name, MyType)
	End Function

	Sub New(objInner As Object)
		MyBase.New(objInner)
	End Sub
	
	Sub New(channelName As String)
		MyBase.New(channelName)
	End Sub
End Class
