' Exposes the cBMAbutmentAssignOverwrite interface by forwarding every member to the inner object
' kept by the cWrapper base, so callers work through the interface while the wrapped object does
' the work. Each method passes its arguments on in the same order and returns the inner call's
' Integer result unchanged. The wrapper adds no checks, defaults or state of its own. Entries are
' addressed by a Name plus an AbutmentLocation integer, and every member except Count also takes a
' BearingNumber. Most Get members pair with a Set member of the same name. Option Strict Off lets
' these calls on ObjInner compile even where the member can only be resolved at run time.
Option Strict Off
Option Explicit On
''' <summary>
''' The interface members are implemented as Private, so code can reach them only through a
''' cBMAbutmentAssignOverwrite reference and not through a variable typed as this class.
''' </summary>
Friend Class wBMAbutmentAssignOverwrite
	Inherits cWrapper(Of cBMAbutmentAssignOverwrite)
	Implements cBMAbutmentAssignOverwrite
	
	''' <summary>
	''' Count takes no BearingNumber, so it spans the whole abutment location.
	''' NumberOverwriteAssignments and the OverwrittenBearing array are passed to the inner call as
	''' the caller's own ByRef variables. Whatever the inner object writes, including a replacement
	''' array, is what the caller reads afterwards.
	''' </summary>
	Private Function cBMAbutmentAssignOverwrite_Count(ByVal Name As String, ByVal AbutmentLocation As Integer, ByRef NumberOverwriteAssignments As Integer, ByRef OverwrittenBearing() As Integer) As Integer Implements cBMAbutmentAssignOverwrite.Count
		cBMAbutmentAssignOverwrite_Count = ObjInner.Count(Name, AbutmentLocation, NumberOverwriteAssignments, OverwrittenBearing)
	End Function
	
	''' <summary>
	''' All three inputs are ByVal, so the Integer result is the only thing that comes back from
	''' adding an entry for one BearingNumber.
	''' </summary>
	Private Function cBMAbutmentAssignOverwrite_AddNew(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal BearingNumber As Integer) As Integer Implements cBMAbutmentAssignOverwrite.AddNew
		cBMAbutmentAssignOverwrite_AddNew = ObjInner.AddNew(Name, AbutmentLocation, BearingNumber)
	End Function
	
	''' <summary>
	''' BearingNumber and BearingNumberToCopy are both plain integers and reach the inner call by
	''' position. For example, AddCopy(Name, 1, 4, 2) arrives as AddCopy(Name, 1, 4, 2), so swapping
	''' the two arguments reverses their roles without any compile error.
	''' </summary>
	Private Function cBMAbutmentAssignOverwrite_AddCopy(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal BearingNumber As Integer, ByVal BearingNumberToCopy As Integer) As Integer Implements cBMAbutmentAssignOverwrite.AddCopy
		cBMAbutmentAssignOverwrite_AddCopy = ObjInner.AddCopy(Name, AbutmentLocation, BearingNumber, BearingNumberToCopy)
	End Function
	
	''' <summary>
	''' Delete and ClearAll take identical parameter lists. They differ only in which inner member
	''' receives the call, so the inner object alone decides how far each one reaches.
	''' </summary>
	Private Function cBMAbutmentAssignOverwrite_Delete(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal BearingNumber As Integer) As Integer Implements cBMAbutmentAssignOverwrite.Delete
		cBMAbutmentAssignOverwrite_Delete = ObjInner.Delete(Name, AbutmentLocation, BearingNumber)
	End Function
	
	Private Function cBMAbutmentAssignOverwrite_ClearAll(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal BearingNumber As Integer) As Integer Implements cBMAbutmentAssignOverwrite.ClearAll
		cBMAbutmentAssignOverwrite_ClearAll = ObjInner.ClearAll(Name, AbutmentLocation, BearingNumber)
	End Function
	
	''' <summary>
	''' Include and BearingProperty come back ByRef, while SetBearingProperty takes the same two
	''' values ByVal in the same positions. A pair read here can therefore be passed straight back
	''' with the same Name, AbutmentLocation and BearingNumber.
	''' </summary>
	Private Function cBMAbutmentAssignOverwrite_GetBearingProperty(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal BearingNumber As Integer, ByRef Include As Boolean, ByRef BearingProperty As String) As Integer Implements cBMAbutmentAssignOverwrite.GetBearingProperty
		cBMAbutmentAssignOverwrite_GetBearingProperty = ObjInner.GetBearingProperty(Name, AbutmentLocation, BearingNumber, Include, BearingProperty)
	End Function
	
	Private Function cBMAbutmentAssignOverwrite_SetBearingProperty(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal BearingNumber As Integer, ByVal Include As Boolean, ByVal BearingProperty As String) As Integer Implements cBMAbutmentAssignOverwrite.SetBearingProperty
		cBMAbutmentAssignOverwrite_SetBearingProperty = ObjInner.SetBearingProperty(Name, AbutmentLocation, BearingNumber, Include, BearingProperty)
	End Function
	
	''' <summary>
	''' The Second pair repeats the GetBearingProperty and SetBearingProperty signatures argument
	''' for argument but reaches separately named inner members. Editing one pair does not change
	''' the other.
	''' </summary>
	Private Function cBMAbutmentAssignOverwrite_GetBearingPropertySecond(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal BearingNumber As Integer, ByRef Include As Boolean, ByRef BearingProperty As String) As Integer Implements cBMAbutmentAssignOverwrite.GetBearingPropertySecond
		cBMAbutmentAssignOverwrite_GetBearingPropertySecond = ObjInner.GetBearingPropertySecond(Name, AbutmentLocation, BearingNumber, Include, BearingProperty)
	End Function
	
	Private Function cBMAbutmentAssignOverwrite_SetBearingPropertySecond(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal BearingNumber As Integer, ByVal Include As Boolean, ByVal BearingProperty As String) As Integer Implements cBMAbutmentAssignOverwrite.SetBearingPropertySecond
		cBMAbutmentAssignOverwrite_SetBearingPropertySecond = ObjInner.SetBearingPropertySecond(Name, AbutmentLocation, BearingNumber, Include, BearingProperty)
	End Function
	
	''' <summary>
	''' Follows the same Include-plus-value pattern, with the restrainer value carried as a String.
	''' </summary>
	Private Function cBMAbutmentAssignOverwrite_GetRestrainerProperty(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal BearingNumber As Integer, ByRef Include As Boolean, ByRef RestrainerProperty As String) As Integer Implements cBMAbutmentAssignOverwrite.GetRestrainerProperty
		cBMAbutmentAssignOverwrite_GetRestrainerProperty = ObjInner.GetRestrainerProperty(Name, AbutmentLocation, BearingNumber, Include, RestrainerProperty)
	End Function
	
	Private Function cBMAbutmentAssignOverwrite_SetRestrainerProperty(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal BearingNumber As Integer, ByVal Include As Boolean, ByVal RestrainerProperty As String) As Integer Implements cBMAbutmentAssignOverwrite.SetRestrainerProperty
		cBMAbutmentAssignOverwrite_SetRestrainerProperty = ObjInner.SetRestrainerProperty(Name, AbutmentLocation, BearingNumber, Include, RestrainerProperty)
	End Function
	
	''' <summary>
	''' Here the value is a Double, so the Get and Set of elevation exchange numbers rather than
	''' property names.
	''' </summary>
	Private Function cBMAbutmentAssignOverwrite_GetBearingElevation(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal BearingNumber As Integer, ByRef Include As Boolean, ByRef BearingElevation As Double) As Integer Implements cBMAbutmentAssignOverwrite.GetBearingElevation
		cBMAbutmentAssignOverwrite_GetBearingElevation = ObjInner.GetBearingElevation(Name, AbutmentLocation, BearingNumber, Include, BearingElevation)
	End Function
	
	Private Function cBMAbutmentAssignOverwrite_SetBearingElevation(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal BearingNumber As Integer, ByVal Include As Boolean, ByVal BearingElevation As Double) As Integer Implements cBMAbutmentAssignOverwrite.SetBearingElevation
		cBMAbutmentAssignOverwrite_SetBearingElevation = ObjInner.SetBearingElevation(Name, AbutmentLocation, BearingNumber, Include, BearingElevation)
	End Function
	
	''' <summary>
	''' The rotation angle travels as a Double unchanged. The wrapper does no unit conversion or
	''' range check.
	''' </summary>
	Private Function cBMAbutmentAssignOverwrite_GetBearingRotationAngle(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal BearingNumber As Integer, ByRef Include As Boolean, ByRef RotationAngle As Double) As Integer Implements cBMAbutmentAssignOverwrite.GetBearingRotationAngle
		cBMAbutmentAssignOverwrite_GetBearingRotationAngle = ObjInner.GetBearingRotationAngle(Name, AbutmentLocation, BearingNumber, Include, RotationAngle)
	End Function
	
	Private Function cBMAbutmentAssignOverwrite_SetBearingRotationAngle(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal BearingNumber As Integer, ByVal Include As Boolean, ByVal RotationAngle As Double) As Integer Implements cBMAbutmentAssignOverwrite.SetBearingRotationAngle
		cBMAbutmentAssignOverwrite_SetBearingRotationAngle = ObjInner.SetBearingRotationAngle(Name, AbutmentLocation, BearingNumber, Include, RotationAngle)
	End Function
	
	''' <summary>
	''' The bearing offset is forwarded as a Double with the same Include flag as the other
	''' overwrite values.
	''' </summary>
	Private Function cBMAbutmentAssignOverwrite_GetBearingOffset(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal BearingNumber As Integer, ByRef Include As Boolean, ByRef BearingOffset As Double) As Integer Implements cBMAbutmentAssignOverwrite.GetBearingOffset
		cBMAbutmentAssignOverwrite_GetBearingOffset = ObjInner.GetBearingOffset(Name, AbutmentLocation, BearingNumber, Include, BearingOffset)
	End Function
	
	Private Function cBMAbutmentAssignOverwrite_SetBearingOffset(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal BearingNumber As Integer, ByVal Include As Boolean, ByVal BearingOffset As Double) As Integer Implements cBMAbutmentAssignOverwrite.SetBearingOffset
		cBMAbutmentAssignOverwrite_SetBearingOffset = ObjInner.SetBearingOffset(Name, AbutmentLocation, BearingNumber, Include, BearingOffset)
	End Function
	
	''' <summary>
	''' NumberBearings is an Integer output. It is the only per-bearing count in this set, and it
	''' comes back ByRef alongside Include.
	''' </summary>
	Private Function cBMAbutmentAssignOverwrite_GetNumberBearingsForSteelUGirder(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal BearingNumber As Integer, ByRef Include As Boolean, ByRef NumberBearings As Integer) As Integer Implements cBMAbutmentAssignOverwrite.GetNumberBearingsForSteelUGirder
		cBMAbutmentAssignOverwrite_GetNumberBearingsForSteelUGirder = ObjInner.GetNumberBearingsForSteelUGirder(Name, AbutmentLocation, BearingNumber, Include, NumberBearings)
	End Function
	
	Private Function cBMAbutmentAssignOverwrite_SetNumberBearingsForSteelUGirder(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal BearingNumber As Integer, ByVal Include As Boolean, ByVal NumberBearings As Integer) As Integer Implements cBMAbutmentAssignOverwrite.SetNumberBearingsForSteelUGirder
		cBMAbutmentAssignOverwrite_SetNumberBearingsForSteelUGirder = ObjInner.SetNumberBearingsForSteelUGirder(Name, AbutmentLocation, BearingNumber, Include, NumberBearings)
	End Function
	
	''' <summary>
	''' The foundation spring pair appears only in this wrapper. The bent overwrite wrapper forwards
	''' the same bearing members but has no counterpart to this pair.
	''' </summary>
	Private Function cBMAbutmentAssignOverwrite_GetFoundationSpring(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal BearingNumber As Integer, ByRef Include As Boolean, ByRef FoundationSpringProperty As String) As Integer Implements cBMAbutmentAssignOverwrite.GetFoundationSpring
		cBMAbutmentAssignOverwrite_GetFoundationSpring = ObjInner.GetFoundationSpring(Name, AbutmentLocation, BearingNumber, Include, FoundationSpringProperty)
	End Function
	
	Private Function cBMAbutmentAssignOverwrite_SetFoundationSpring(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal BearingNumber As Integer, ByVal Include As Boolean, ByVal FoundationSpringProperty As String) As Integer Implements cBMAbutmentAssignOverwrite.SetFoundationSpring
		cBMAbutmentAssignOverwrite_SetFoundationSpring = ObjInner.SetFoundationSpring(Name, AbutmentLocation, BearingNumber, Include, FoundationSpringProperty)
	End Function
	
	''' <summary>
	''' Hands the inner object and the version to cWrapper unchanged. This class never sets ObjInner
	''' itself, so every forwarding method relies on what the base keeps from this call.
	''' </summary>
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
