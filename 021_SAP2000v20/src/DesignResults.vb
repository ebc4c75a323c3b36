' Two wrappers that pass design-force queries and the design-results container through to an inner
' object. Each design-force method hands its arguments to ObjInner unchanged and returns the inner
' integer result as is. The count and the result arrays come back to the caller through the same
' ByRef references the inner call writes. wDesignResults builds one wDesignForces when it is
' constructed and returns that same instance on every DesignForces read. Its constructor must call
' MyBase.New before it reads ObjInner.
Option Strict Off
Option Explicit On
Friend Class wDesignForces
	Inherits cWrapper(Of cDesignForces)
	Implements cDesignForces
	Private Function BeamDesignForces(ByVal Name As String, ByRef NumberResults As Integer, ByRef FrameName() As String, ByRef ComboName() As String, ByRef Station() As Double, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDesignForces.BeamDesignForces
		' The six result arrays and NumberResults are passed ByRef, so whatever the inner call
		' assigns to them reaches the caller. The same shape is repeated for braces and columns.
		BeamDesignForces = ObjInner.BeamDesignForces(Name, NumberResults, FrameName, ComboName, Station, P, V2, V3, T, M2, M3, ItemType)
	End Function
	Private Function BraceDesignForces(ByVal Name As String, ByRef NumberResults As Integer, ByRef FrameName() As String, ByRef ComboName() As String, ByRef Station() As Double, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDesignForces.BraceDesignForces
		BraceDesignForces = ObjInner.BraceDesignForces(Name, NumberResults, FrameName, ComboName, Station, P, V2, V3, T, M2, M3, ItemType)
	End Function
	Private Function ColumnDesignForces(ByVal Name As String, ByRef NumberResults As Integer, ByRef FrameName() As String, ByRef ComboName() As String, ByRef Station() As Double, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDesignForces.ColumnDesignForces
		ColumnDesignForces = ObjInner.ColumnDesignForces(Name, NumberResults, FrameName, ComboName, Station, P, V2, V3, T, M2, M3, ItemType)
	End Function
	Sub New(ByVal innerObject As Object)
		MyBase.New(innerObject)
	End Sub
	Sub New(ByVal channelName As String)
		MyBase.New(channelName)
	End Sub
End Class
Friend Class wDesignResults
	Inherits cWrapper(Of cDesignResults)
	Implements cDesignResults
	''' <summary>
	''' Set only in the constructors and never replaced, so callers share one child wrapper.
	''' </summary>
	Private m_DesignForces As wDesignForces
	Private ReadOnly Property DesignForces() As cDesignForces Implements cDesignResults.DesignForces
		Get
			DesignForces = m_DesignForces
		End Get
	End Property
	Sub New(ByVal innerObject As Object)
		MyBase.New(innerObject)
		' ObjInner is read only after MyBase.New has stored the inner object. Moving this line
		' above the base call would read it too early.
		m_DesignForces = New wDesignForces(ObjInner.DesignForces)
	End Sub
	Sub New(ByVal channelName As String)
		MyBase.New(channelName)
		' The child is created from the same channel name instead of from an inner member.
		m_DesignForces = New wDesignForces(channelName)
	End Sub
End Class
