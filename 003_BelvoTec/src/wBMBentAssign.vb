' Presents the cBMBentAssign interface over an inner object. It forwards each bent method to that
' object and also hands out two child wrappers for overwrite data. The forwarding methods are
' keyed by Name and SpanNameBeforeBent, pass their arguments by position and return the inner
' Integer unchanged. The Overwrite and SuperstructureRestrainerOverwrite properties each build
' their wrapper once from the inner object's matching property and cache it in a private field.
' Every later read returns that same wrapper object, and these two fields are the only state this
' class adds to cWrapper.
Option Strict Off
Option Explicit On
Friend Class wBMBentAssign
	Inherits cWrapper(Of cBMBentAssign)
	Implements cBMBentAssign
	
	''' <summary>
	''' Stays Nothing until Overwrite is first read, and afterwards holds the one child wrapper that
	''' every read returns.
	''' </summary>
	Private m_Overwrite As wBMBentAssignOverwrite
	Private ReadOnly Property cBMBentAssign_Overwrite() As cBMBentAssignOverwrite Implements cBMBentAssign.Overwrite
		Get
			If m_Overwrite Is Nothing Then
				' The child is built from the inner object's own Overwrite value at the moment of
				' the first read. Because that wrapper is cached, a later change to the inner
				' property is not seen through it. The child receives OAPIVersionNumberGUI rather
				' than the version given to this class's constructor.
				m_Overwrite = New wBMBentAssignOverwrite(SafeProp(Function(t As cBMBentAssign) t.Overwrite), OAPIVersionNumberGUI)
			End If
			Return m_Overwrite
		End Get
	End Property
	
	''' <summary>
	''' Uses the same create-once pattern with its own field, so the two child wrappers are
	''' independent and reading one never builds the other.
	''' </summary>
	Private m_SuperstructureRestrainerOverwrite As wBMBentAssignSuperstructureRestrainerOverwrite
	Private ReadOnly Property cBMBentAssign_SuperstructureRestrainerOverwrite() As cBMBentAssignSuperstructureRestrainerOverwrite Implements cBMBentAssign.SuperstructureRestrainerOverwrite
		Get
			If m_SuperstructureRestrainerOverwrite Is Nothing Then
				m_SuperstructureRestrainerOverwrite = New wBMBentAssignSuperstructureRestrainerOverwrite(SafeProp(Function(t As cBMBentAssign) t.SuperstructureRestrainerOverwrite), OAPIVersionNumberGUI)
			End If
			Return m_SuperstructureRestrainerOverwrite
		End Get
	End Property
	
	''' <summary>
	''' The bent is selected by Name together with SpanNameBeforeBent. BentSupportName is the single
	''' ByRef output.
	''' </summary>
	Private Function cBMBentAssign_GetSupportName(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByRef BentSupportName As String) As Integer Implements cBMBentAssign.GetSupportName
		cBMBentAssign_GetSupportName = ObjInner.GetSupportName(Name, SpanNameBeforeBent, BentSupportName)
	End Function
	
	Private Function cBMBentAssign_SetSupportName(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BentSupportName As String) As Integer Implements cBMBentAssign.SetSupportName
		cBMBentAssign_SetSupportName = ObjInner.SetSupportName(Name, SpanNameBeforeBent, BentSupportName)
	End Function
	
	''' <summary>
	''' Returns two strings ByRef. SetBentAssignment takes the same two strings ByVal in the same
	''' order.
	''' </summary>
	Private Function cBMBentAssign_GetBentAssignment(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByRef BentProperty As String, ByRef BentDirection As String) As Integer Implements cBMBentAssign.GetBentAssignment
		cBMBentAssign_GetBentAssignment = ObjInner.GetBentAssignment(Name, SpanNameBeforeBent, BentProperty, BentDirection)
	End Function
	
	Private Function cBMBentAssign_SetBentAssignment(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BentProperty As String, ByVal BentDirection As String) As Integer Implements cBMBentAssign.SetBentAssignment
		cBMBentAssign_SetBentAssignment = ObjInner.SetBentAssignment(Name, SpanNameBeforeBent, BentProperty, BentDirection)
	End Function
	
	Private Function cBMBentAssign_GetBentLocation(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByRef Elevation As Double, ByRef HorizontalOffset As Double) As Integer Implements cBMBentAssign.GetBentLocation
		cBMBentAssign_GetBentLocation = ObjInner.GetBentLocation(Name, SpanNameBeforeBent, Elevation, HorizontalOffset)
	End Function
	
	''' <summary>
	''' Unlike the other Set members in this class, Elevation and HorizontalOffset are declared
	''' ByRef. Any value the inner call writes into them reaches the caller's variables. If the
	''' caller passes a literal or an expression, VB passes a temporary instead.
	''' </summary>
	Private Function cBMBentAssign_SetBentLocation(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByRef Elevation As Double, ByRef HorizontalOffset As Double) As Integer Implements cBMBentAssign.SetBentLocation
		cBMBentAssign_SetBentLocation = ObjInner.SetBentLocation(Name, SpanNameBeforeBent, Elevation, HorizontalOffset)
	End Function
	
	''' <summary>
	''' Returns ten values ByRef in one call, in a fixed order that SetSuperstructureAssignment
	''' repeats exactly. Reading with the Get and writing back with the Set keeps each value in its
	''' slot.
	''' </summary>
	Private Function cBMBentAssign_GetSuperstructureAssignment(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByRef SuperstructureIsContinousAtBent As Boolean, ByRef DiaphragmBeforeBent As String, ByRef InternalDiaphragmBeforeBent As String, ByRef DiaphragmAfterBent As String, ByRef InternalDiaphragmAfterBent As String, ByRef ClosurePourDiaphragm As String, ByRef Restrainer As String, ByRef RestrainerElevation As Double, ByRef MeshSuperstructureToMatchBent As Boolean, ByRef MeshSteelUGirderToMatchBent As Boolean) As Integer Implements cBMBentAssign.GetSuperstructureAssignment
		cBMBentAssign_GetSuperstructureAssignment = ObjInner.GetSuperstructureAssignment(Name, SpanNameBeforeBent, SuperstructureIsContinousAtBent, DiaphragmBeforeBent, InternalDiaphragmBeforeBent, DiaphragmAfterBent, InternalDiaphragmAfterBent, ClosurePourDiaphragm, Restrainer, RestrainerElevation, MeshSuperstructureToMatchBent, MeshSteelUGirderToMatchBent)
	End Function
	
	Private Function cBMBentAssign_SetSuperstructureAssignment(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal SuperstructureIsContinousAtBent As Boolean, ByVal DiaphragmBeforeBent As String, ByVal InternalDiaphragmBeforeBent As String, ByVal DiaphragmAfterBent As String, ByVal InternalDiaphragmAfterBent As String, ByVal ClosurePourDiaphragm As String, ByVal Restrainer As String, ByVal RestrainerElevation As Double, ByVal MeshSuperstructureToMatchBent As Boolean, ByVal MeshSteelUGirderToMatchBent As Boolean) As Integer Implements cBMBentAssign.SetSuperstructureAssignment
		cBMBentAssign_SetSuperstructureAssignment = ObjInner.SetSuperstructureAssignment(Name, SpanNameBeforeBent, SuperstructureIsContinousAtBent, DiaphragmBeforeBent, InternalDiaphragmBeforeBent, DiaphragmAfterBent, InternalDiaphragmAfterBent, ClosurePourDiaphragm, Restrainer, RestrainerElevation, MeshSuperstructureToMatchBent, MeshSteelUGirderToMatchBent)
	End Function
	
	''' <summary>
	''' BearingAssignmentType is also the first output of GetBearingAssignment. This member returns
	''' it alone for one BearingLocation.
	''' </summary>
	Private Function cBMBentAssign_GetBearingAssignmentType(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByRef BearingAssignmentType As Integer) As Integer Implements cBMBentAssign.GetBearingAssignmentType
		cBMBentAssign_GetBearingAssignmentType = ObjInner.GetBearingAssignmentType(Name, SpanNameBeforeBent, BearingLocation, BearingAssignmentType)
	End Function
	
	''' <summary>
	''' Returns eight values ByRef for one BearingLocation: the assignment type followed by seven
	''' more. All of them are passed to the inner call in this exact order.
	''' </summary>
	Private Function cBMBentAssign_GetBearingAssignment(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByRef BearingAssignmentType As Integer, ByRef BearingProperty As String, ByRef RestrainerProperty As String, ByRef ElevationAtLayoutLine As Double, ByRef RotationAngle As Double, ByRef NumberOfBearings As Integer, ByRef UniformSpacing As Double, ByRef BearingOffset As Double) As Integer Implements cBMBentAssign.GetBearingAssignment
		cBMBentAssign_GetBearingAssignment = ObjInner.GetBearingAssignment(Name, SpanNameBeforeBent, BearingLocation, BearingAssignmentType, BearingProperty, RestrainerProperty, ElevationAtLayoutLine, RotationAngle, NumberOfBearings, UniformSpacing, BearingOffset)
	End Function
	
	''' <summary>
	''' Takes the same eight values ByVal, in the same order the Get returns them, so a full
	''' read-modify-write needs no reordering.
	''' </summary>
	Private Function cBMBentAssign_SetBearingAssignment(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByVal BearingAssignmentType As Integer, ByVal BearingProperty As String, ByVal RestrainerProperty As String, ByVal ElevationAtLayoutLine As Double, ByVal RotationAngle As Double, ByVal NumberOfBearings As Integer, ByVal UniformSpacing As Double, ByVal BearingOffset As Double) As Integer Implements cBMBentAssign.SetBearingAssignment
		cBMBentAssign_SetBearingAssignment = ObjInner.SetBearingAssignment(Name, SpanNameBeforeBent, BearingLocation, BearingAssignmentType, BearingProperty, RestrainerProperty, ElevationAtLayoutLine, RotationAngle, NumberOfBearings, UniformSpacing, BearingOffset)
	End Function
	
	''' <summary>
	''' Forwards the inner object and the version to cWrapper. The child wrappers are created later,
	''' on demand, and not here.
	''' </summary>
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
