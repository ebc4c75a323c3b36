' Forwards pattern calls to the inner cPattern object and returns its integer status unchanged,
' with name lists coming back through ByRef parameters.
Option Strict Off
Option Explicit On
Friend Class wPattern
    Inherits cWrapper(Of cPattern)
    Implements cPattern

	Public Function ChangeName(Name As String, NewName As String) As Integer Implements cPattern.ChangeName
		ChangeName = ObjInner.ChangeName(Name, NewName)
	End Function

	Public Function Count() As Integer Implements cPattern.Count
		Count = ObjInner.Count
	End Function

	Public Function Delete(Name As String) As Integer Implements cPattern.Delete
		Delete = ObjInner.Delete(Name)
	End Function

	Public Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cPattern.GetNameList
		GetNameList = ObjInner.GetNameList(NumberNames, MyName)
	End Function

	''' <summary>
	''' SetPattern takes only a name, so no other value reaches the inner call from here.
	''' </summary>
	Public Function SetPattern(Name As String) As Integer Implements cPattern.SetPattern
		SetPattern = ObjInner.SetPattern(Name)
	End Function

	Sub New(objInner As Object)
		MyBase.New(objInner)
	End Sub
	
	Sub New(channelName As String)
		MyBase.New(channelName)
	End Sub
End Class
