' Forwards the cBMHingeAssign interface to an inner object, identifying each hinge by Name,
' SpanName and a Double HingeDistance. The Overwrite property builds a wBMHingeAssignOverwrite on
' first read, caches it and returns the same instance afterwards, following the rule used in
' wBMBentAssign. The other members return the inner Integer unchanged. Get members fill ByRef
' outputs, and most Set members take their values ByVal.
Option Strict Off
Option Explicit On
Friend Class wBMHingeAssign
	Inherits cWrapper(Of cBMHingeAssign)
	Implements cBMHingeAssign
	
	''' <summary>
	''' Stays Nothing until Overwrite is first read. After that it holds the only child wrapper this
	''' instance ever returns.
	''' </summary>
	Private m_Overwrite As wBMHingeAssignOverwrite
	Private ReadOnly Property cBMHingeAssign_Overwrite() As cBMHingeAssignOverwrite Implements cBMHingeAssign.Overwrite
		Get
			If m_Overwrite Is Nothing Then
				' The inner Overwrite value is read once, here. Later changes to it are not seen
				' through the cached wrapper.
				m_Overwrite = New wBMHingeAssignOverwrite(SafeProp(Function(t As cBMHingeAssign) t.Overwrite), OAPIVersionNumberGUI)
			End If
			Return m_Overwrite
		End Get
	End Property
	
	''' <summary>
	''' The count and the SpanName and HingeDistance arrays come back ByRef, giving the same key
	''' types that the per-hinge members take.
	''' </summary>
	Private Function cBMHingeAssign_Count(ByVal Name As String, ByRef NumberHinges As Integer, ByRef SpanName() As String, ByRef HingeDistance() As Double) As Integer Implements cBMHingeAssign.Count
		cBMHingeAssign_Count = ObjInner.Count(Name, NumberHinges, SpanName, HingeDistance)
	End Function
	
	Private Function cBMHingeAssign_AddNew(ByVal Name As String, ByVal SpanName As String, ByVal HingeDistance As Double, ByRef ErrorMessage As String) As Integer Implements cBMHingeAssign.AddNew
		cBMHingeAssign_AddNew = ObjInner.AddNew(Name, SpanName, HingeDistance, ErrorMessage)
	End Function
	
	''' <summary>
	''' The source hinge is named by span name and distance, not by a number. Both pairs are passed
	''' by position, so mixing up the target and the source pairs still compiles.
	''' </summary>
	Private Function cBMHingeAssign_AddCopy(ByVal Name As String, ByVal SpanName As String, ByVal HingeDistance As Double, ByVal SpanNameToCopyFrom As String, ByVal HingeDistanceToCopyFrom As Double, ByRef ErrorMessage As String) As Integer Implements cBMHingeAssign.AddCopy
		cBMHingeAssign_AddCopy = ObjInner.AddCopy(Name, SpanName, HingeDistance, SpanNameToCopyFrom, HingeDistanceToCopyFrom, ErrorMessage)
	End Function
	
	Private Function cBMHingeAssign_Delete(ByVal Name As String, ByVal SpanName As String, ByVal HingeDistance As Double) As Integer Implements cBMHingeAssign.Delete
		cBMHingeAssign_Delete = ObjInner.Delete(Name, SpanName, HingeDistance)
	End Function
	
	''' <summary>
	''' Unlike AddNew, AddCopy and the diaphragm Move, this member carries no ErrorMessage. The
	''' Integer result is its only feedback.
	''' </summary>
	Private Function cBMHingeAssign_Move(ByVal Name As String, ByVal SpanName As String, ByVal HingeDistance As Double, ByVal NewHingeDistance As Double) As Integer Implements cBMHingeAssign.Move
		cBMHingeAssign_Move = ObjInner.Move(Name, SpanName, HingeDistance, NewHingeDistance)
	End Function
	
	''' <summary>
	''' HingeDirection is a String, returned ByRef here and sent ByVal by SetHingeDirection.
	''' </summary>
	Private Function cBMHingeAssign_GetHingeDirection(ByVal Name As String, ByVal SpanName As String, ByVal HingeDistance As Double, ByRef HingeDirection As String) As Integer Implements cBMHingeAssign.GetHingeDirection
		cBMHingeAssign_GetHingeDirection = ObjInner.GetHingeDirection(Name, SpanName, HingeDistance, HingeDirection)
	End Function
	
	Private Function cBMHingeAssign_SetHingeDirection(ByVal Name As String, ByVal SpanName As String, ByVal HingeDistance As Double, ByVal HingeDirection As String) As Integer Implements cBMHingeAssign.SetHingeDirection
		cBMHingeAssign_SetHingeDirection = ObjInner.SetHingeDirection(Name, SpanName, HingeDistance, HingeDirection)
	End Function
	
	''' <summary>
	''' Returns four bearing-side values ByRef. SetHingeData takes the same four ByVal in the same
	''' order.
	''' </summary>
	Private Function cBMHingeAssign_GetHingeData(ByVal Name As String, ByVal SpanName As String, ByVal HingeDistance As Double, ByRef BearingProperty As String, ByRef BearingElevation As Double, ByRef BearingRotationAngle As Double, ByRef RestrainerPropertyAtBearing As String) As Integer Implements cBMHingeAssign.GetHingeData
		cBMHingeAssign_GetHingeData = ObjInner.GetHingeData(Name, SpanName, HingeDistance, BearingProperty, BearingElevation, BearingRotationAngle, RestrainerPropertyAtBearing)
	End Function
	
	Private Function cBMHingeAssign_SetHingeData(ByVal Name As String, ByVal SpanName As String, ByVal HingeDistance As Double, ByVal BearingProperty As String, ByVal BearingElevation As Double, ByVal BearingRotationAngle As Double, ByVal RestrainerPropertyAtBearing As String) As Integer Implements cBMHingeAssign.SetHingeData
		cBMHingeAssign_SetHingeData = ObjInner.SetHingeData(Name, SpanName, HingeDistance, BearingProperty, BearingElevation, BearingRotationAngle, RestrainerPropertyAtBearing)
	End Function
	
	''' <summary>
	''' Returns the superstructure-side data at the hinge as four ByRef values, separate from the
	''' bearing data of GetHingeData.
	''' </summary>
	Private Function cBMHingeAssign_GetSuperstructureDataAtHinge(ByVal Name As String, ByVal SpanName As String, ByVal HingeDistance As Double, ByRef DiaphragmPropertyBefore As String, ByRef DiaphragmPropertyAfter As String, ByRef RestrainerPropertyAtSuperstructure As String, ByRef RestrainerElevation As Double) As Integer Implements cBMHingeAssign.GetSuperstructureDataAtHinge
		cBMHingeAssign_GetSuperstructureDataAtHinge = ObjInner.GetSuperstructureDataAtHinge(Name, SpanName, HingeDistance, DiaphragmPropertyBefore, DiaphragmPropertyAfter, RestrainerPropertyAtSuperstructure, RestrainerElevation)
	End Function
	
	''' <summary>
	''' All four values are declared ByRef even on this Set member, so anything the inner call
	''' writes into them reaches the caller's variables.
	''' </summary>
	Private Function cBMHingeAssign_SetSuperstructureDataAtHinge(ByVal Name As String, ByVal SpanName As String, ByVal HingeDistance As Double, ByRef DiaphragmPropertyBefore As String, ByRef DiaphragmPropertyAfter As String, ByRef RestrainerPropertyAtSuperstructure As String, ByRef RestrainerElevation As Double) As Integer Implements cBMHingeAssign.SetSuperstructureDataAtHinge
		cBMHingeAssign_SetSuperstructureDataAtHinge = ObjInner.SetSuperstructureDataAtHinge(Name, SpanName, HingeDistance, DiaphragmPropertyBefore, DiaphragmPropertyAfter, RestrainerPropertyAtSuperstructure, RestrainerElevation)
	End Function
	
	''' <summary>
	''' Forwards objInner and version to cWrapper. The child wrapper is created later, on demand,
	''' and not here.
	''' </summary>
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
