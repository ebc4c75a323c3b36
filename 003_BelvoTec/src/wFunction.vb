''' <summary>
''' Adapts an inner object to the cFunction interface by handing every call to ObjInner and
''' returning its integer result unchanged. ByRef arguments are passed straight through, so whatever
''' the inner call writes reaches the caller. The sub-objects FuncRS, FuncTH, FuncPSD and FuncSS are
''' built lazily: the first read fetches the inner property through SafeProp, wraps it in the
''' matching wrapper class and caches it in a field, so later reads return that same wrapper.
''' Because the members are Private, callers reach them only through the cFunction interface.
''' </summary>
Friend Class wFunction
	Inherits cWrapper(Of cFunction)
	Implements cFunction

	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub

	Private Function ChangeName(ByVal Name As String, ByVal NewName As String) As Integer Implements cFunction.ChangeName
		Return Me.ObjInner.ChangeName(Name, NewName)
	End Function

	Private Function ConvertToUser(ByVal Name As String) As Integer Implements cFunction.ConvertToUser
		Return Me.ObjInner.ConvertToUser(Name)
	End Function

	''' <summary>
	''' When the caller omits FuncType, 0 is forwarded explicitly, so the inner object's own default
	''' never applies.
	''' </summary>
	Private Function Count(Optional ByVal FuncType As Integer = 0) As Integer Implements cFunction.Count
		Return Me.ObjInner.Count(FuncType)
	End Function

	Private Function Delete(ByVal Name As String) As Integer Implements cFunction.Delete
		Return Me.ObjInner.Delete(Name)
	End Function

	Private m_FuncRS As wFunctionRS
	Private ReadOnly Property FuncRS() As cFunctionRS Implements cFunction.FuncRS
		Get
			If (Me.m_FuncRS Is Nothing) Then
				' Child wrappers receive OAPIVersionNumberGUI as their version, not the version
				' given to this object's constructor.
				Me.m_FuncRS = New wFunctionRS(Me.SafeProp(Of cFunctionRS)(Function(t) t.FuncRS), OAPIVersionNumberGUI)
			End If
			Return Me.m_FuncRS
		End Get
	End Property

	Private m_FuncTH As wFunctionTH
	Private ReadOnly Property FuncTH() As cFunctionTH Implements cFunction.FuncTH
		Get
			If (Me.m_FuncTH Is Nothing) Then
				Me.m_FuncTH = New wFunctionTH(Me.SafeProp(Of cFunctionTH)(Function(t) t.FuncTH), OAPIVersionNumberGUI)
			End If
			Return Me.m_FuncTH
		End Get
	End Property

	''' <summary>
	''' NumberNames and MyName are ByRef, so the inner call can fill them and the caller sees the
	''' count and the array.
	''' </summary>
	Private Function GetNameList(ByRef NumberNames As Integer, ByRef MyName As String(), Optional ByVal FuncType As Integer = 0) As Integer Implements cFunction.GetNameList
		Return Me.ObjInner.GetNameList(NumberNames, MyName, FuncType)
	End Function

	Private Function GetTypeOAPI(ByVal Name As String, ByRef FuncType As Integer, ByRef AddType As Integer) As Integer Implements cFunction.GetTypeOAPI
		Return Me.ObjInner.GetTypeOAPI(Name, FuncType, AddType)
	End Function

	Private Function GetValues(ByVal Name As String, ByRef NumberItems As Integer, ByRef MyTime As Double(), ByRef Value As Double()) As Integer Implements cFunction.GetValues
		Return Me.ObjInner.GetValues(Name, NumberItems, MyTime, Value)
	End Function

	Private m_FuncPSD As wFunctionPSD
	Private ReadOnly Property FuncPSD() As cFunctionPSD Implements cFunction.FuncPSD
		Get
			If (Me.m_FuncPSD Is Nothing) Then
				Me.m_FuncPSD = New wFunctionPSD(Me.SafeProp(Of cFunctionPSD)(Function(t) t.FuncPSD), OAPIVersionNumberGUI)
			End If
			Return Me.m_FuncPSD
		End Get
	End Property

	Private m_FuncSS As wFunctionSS
	Private ReadOnly Property FuncSS() As cFunctionSS Implements cFunction.FuncSS
		Get
			If (Me.m_FuncSS Is Nothing) Then
				Me.m_FuncSS = New wFunctionSS(Me.SafeProp(Of cFunctionSS)(Function(t) t.FuncSS), OAPIVersionNumberGUI)
			End If
			Return Me.m_FuncSS
		End Get
	End Property
End Class
