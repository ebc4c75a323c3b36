' Forwards the cBMBentAssignOverwrite interface to an inner object, giving per-bearing overwrite
' access at a bent. Every member is addressed by Name, SpanNameBeforeBent and an integer
' BearingLocation. All members except Count also add a BearingNumber, and together these four keys
' select one entry. The wrapper passes the keys through unchanged and returns the inner Integer as
' its own result. Instances come from the Overwrite property of wBMBentAssign, which creates one
' on first read and reuses it. The member set matches the abutment overwrite wrapper, with two
' location keys in place of AbutmentLocation and without the foundation spring pair.
Option Strict Off
Option Explicit On
''' <summary>
''' The class declares no fields, so all overwrite data lives in the inner object. Its Private
''' interface members are reachable only through a cBMBentAssignOverwrite reference.
''' </summary>
Friend Class wBMBentAssignOverwrite
	Inherits cWrapper(Of cBMBentAssignOverwrite)
	Implements cBMBentAssignOverwrite
	
	''' <summary>
	''' Count is narrowed by three keys but not by a BearingNumber. The total and the
	''' OverwrittenBearing array both come back through the caller's ByRef variables, and the inner
	''' call may replace that array.
	''' </summary>
	Private Function cBMBentAssignOverwrite_Count(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByRef NumberOverwriteAssignments As Integer, ByRef OverwrittenBearing() As Integer) As Integer Implements cBMBentAssignOverwrite.Count
		cBMBentAssignOverwrite_Count = ObjInner.Count(Name, SpanNameBeforeBent, BearingLocation, NumberOverwriteAssignments, OverwrittenBearing)
	End Function
	
	''' <summary>
	''' The four ByVal keys fully describe the new entry. Nothing is returned except the Integer
	''' result.
	''' </summary>
	Private Function cBMBentAssignOverwrite_AddNew(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByVal BearingNumber As Integer) As Integer Implements cBMBentAssignOverwrite.AddNew
		cBMBentAssignOverwrite_AddNew = ObjInner.AddNew(Name, SpanNameBeforeBent, BearingLocation, BearingNumber)
	End Function
	
	''' <summary>
	''' The signature carries a single set of Name, SpanNameBeforeBent and BearingLocation keys
	''' shared by both bearing numbers. Through this member, a source cannot be named at a different
	''' bent or location.
	''' </summary>
	Private Function cBMBentAssignOverwrite_AddCopy(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByVal BearingNumber As Integer, ByVal BearingNumberToCopy As Integer) As Integer Implements cBMBentAssignOverwrite.AddCopy
		cBMBentAssignOverwrite_AddCopy = ObjInner.AddCopy(Name, SpanNameBeforeBent, BearingLocation, BearingNumber, BearingNumberToCopy)
	End Function
	
	''' <summary>
	''' Delete removes by the same four keys that AddNew used to create the entry.
	''' </summary>
	Private Function cBMBentAssignOverwrite_Delete(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByVal BearingNumber As Integer) As Integer Implements cBMBentAssignOverwrite.Delete
		cBMBentAssignOverwrite_Delete = ObjInner.Delete(Name, SpanNameBeforeBent, BearingLocation, BearingNumber)
	End Function
	
	''' <summary>
	''' ClearAll also takes a BearingNumber and passes it as given. How that number limits the
	''' clearing is decided by the inner object.
	''' </summary>
	Private Function cBMBentAssignOverwrite_ClearAll(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByVal BearingNumber As Integer) As Integer Implements cBMBentAssignOverwrite.ClearAll
		cBMBentAssignOverwrite_ClearAll = ObjInner.ClearAll(Name, SpanNameBeforeBent, BearingLocation, BearingNumber)
	End Function
	
	''' <summary>
	''' Include and BearingProperty are outputs here and inputs to SetBearingProperty, in the same
	''' positions after the four keys.
	''' </summary>
	Private Function cBMBentAssignOverwrite_GetBearingProperty(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByVal BearingNumber As Integer, ByRef Include As Boolean, ByRef BearingProperty As String) As Integer Implements cBMBentAssignOverwrite.GetBearingProperty
		cBMBentAssignOverwrite_GetBearingProperty = ObjInner.GetBearingProperty(Name, SpanNameBeforeBent, BearingLocation, BearingNumber, Include, BearingProperty)
	End Function
	
	Private Function cBMBentAssignOverwrite_SetBearingProperty(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByVal BearingNumber As Integer, ByVal Include As Boolean, ByVal BearingProperty As String) As Integer Implements cBMBentAssignOverwrite.SetBearingProperty
		cBMBentAssignOverwrite_SetBearingProperty = ObjInner.SetBearingProperty(Name, SpanNameBeforeBent, BearingLocation, BearingNumber, Include, BearingProperty)
	End Function
	
	''' <summary>
	''' Same shape as GetBearingProperty but bound to the Second inner members, so the two property
	''' slots are read and written separately.
	''' </summary>
	Private Function cBMBentAssignOverwrite_GetBearingPropertySecond(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByVal BearingNumber As Integer, ByRef Include As Boolean, ByRef BearingProperty As String) As Integer Implements cBMBentAssignOverwrite.GetBearingPropertySecond
		cBMBentAssignOverwrite_GetBearingPropertySecond = ObjInner.GetBearingPropertySecond(Name, SpanNameBeforeBent, BearingLocation, BearingNumber, Include, BearingProperty)
	End Function
	
	Private Function cBMBentAssignOverwrite_SetBearingPropertySecond(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByVal BearingNumber As Integer, ByVal Include As Boolean, ByVal BearingProperty As String) As Integer Implements cBMBentAssignOverwrite.SetBearingPropertySecond
		cBMBentAssignOverwrite_SetBearingPropertySecond = ObjInner.SetBearingPropertySecond(Name, SpanNameBeforeBent, BearingLocation, BearingNumber, Include, BearingProperty)
	End Function
	
	''' <summary>
	''' Restrainer data travels as a String with its Include flag, exactly as in the abutment
	''' wrapper but with the extra location keys.
	''' </summary>
	Private Function cBMBentAssignOverwrite_GetRestrainerProperty(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByVal BearingNumber As Integer, ByRef Include As Boolean, ByRef RestrainerProperty As String) As Integer Implements cBMBentAssignOverwrite.GetRestrainerProperty
		cBMBentAssignOverwrite_GetRestrainerProperty = ObjInner.GetRestrainerProperty(Name, SpanNameBeforeBent, BearingLocation, BearingNumber, Include, RestrainerProperty)
	End Function
	
	Private Function cBMBentAssignOverwrite_SetRestrainerProperty(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByVal BearingNumber As Integer, ByVal Include As Boolean, ByVal RestrainerProperty As String) As Integer Implements cBMBentAssignOverwrite.SetRestrainerProperty
		cBMBentAssignOverwrite_SetRestrainerProperty = ObjInner.SetRestrainerProperty(Name, SpanNameBeforeBent, BearingLocation, BearingNumber, Include, RestrainerProperty)
	End Function
	
	''' <summary>
	''' Elevation is a Double and is forwarded unchanged. No unit conversion or range check happens
	''' here.
	''' </summary>
	Private Function cBMBentAssignOverwrite_GetBearingElevation(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByVal BearingNumber As Integer, ByRef Include As Boolean, ByRef BearingElevation As Double) As Integer Implements cBMBentAssignOverwrite.GetBearingElevation
		cBMBentAssignOverwrite_GetBearingElevation = ObjInner.GetBearingElevation(Name, SpanNameBeforeBent, BearingLocation, BearingNumber, Include, BearingElevation)
	End Function
	
	Private Function cBMBentAssignOverwrite_SetBearingElevation(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByVal BearingNumber As Integer, ByVal Include As Boolean, ByVal BearingElevation As Double) As Integer Implements cBMBentAssignOverwrite.SetBearingElevation
		cBMBentAssignOverwrite_SetBearingElevation = ObjInner.SetBearingElevation(Name, SpanNameBeforeBent, BearingLocation, BearingNumber, Include, BearingElevation)
	End Function
	
	''' <summary>
	''' The rotation angle is passed as a Double in both directions, with no normalisation by the
	''' wrapper.
	''' </summary>
	Private Function cBMBentAssignOverwrite_GetBearingRotationAngle(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByVal BearingNumber As Integer, ByRef Include As Boolean, ByRef RotationAngle As Double) As Integer Implements cBMBentAssignOverwrite.GetBearingRotationAngle
		cBMBentAssignOverwrite_GetBearingRotationAngle = ObjInner.GetBearingRotationAngle(Name, SpanNameBeforeBent, BearingLocation, BearingNumber, Include, RotationAngle)
	End Function
	
	Private Function cBMBentAssignOverwrite_SetBearingRotationAngle(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByVal BearingNumber As Integer, ByVal Include As Boolean, ByVal RotationAngle As Double) As Integer Implements cBMBentAssignOverwrite.SetBearingRotationAngle
		cBMBentAssignOverwrite_SetBearingRotationAngle = ObjInner.SetBearingRotationAngle(Name, SpanNameBeforeBent, BearingLocation, BearingNumber, Include, RotationAngle)
	End Function
	
	''' <summary>
	''' The offset pair follows the same pattern: Get fills Include and the value ByRef, and Set
	''' sends them ByVal.
	''' </summary>
	Private Function cBMBentAssignOverwrite_GetBearingOffset(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByVal BearingNumber As Integer, ByRef Include As Boolean, ByRef BearingOffset As Double) As Integer Implements cBMBentAssignOverwrite.GetBearingOffset
		cBMBentAssignOverwrite_GetBearingOffset = ObjInner.GetBearingOffset(Name, SpanNameBeforeBent, BearingLocation, BearingNumber, Include, BearingOffset)
	End Function
	
	Private Function cBMBentAssignOverwrite_SetBearingOffset(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByVal BearingNumber As Integer, ByVal Include As Boolean, ByVal BearingOffset As Double) As Integer Implements cBMBentAssignOverwrite.SetBearingOffset
		cBMBentAssignOverwrite_SetBearingOffset = ObjInner.SetBearingOffset(Name, SpanNameBeforeBent, BearingLocation, BearingNumber, Include, BearingOffset)
	End Function
	
	''' <summary>
	''' NumberBearings comes back as an Integer. The matching Set member sends it back with the same
	''' four keys.
	''' </summary>
	Private Function cBMBentAssignOverwrite_GetNumberBearingsForSteelUGirder(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByVal BearingNumber As Integer, ByRef Include As Boolean, ByRef NumberBearings As Integer) As Integer Implements cBMBentAssignOverwrite.GetNumberBearingsForSteelUGirder
		cBMBentAssignOverwrite_GetNumberBearingsForSteelUGirder = ObjInner.GetNumberBearingsForSteelUGirder(Name, SpanNameBeforeBent, BearingLocation, BearingNumber, Include, NumberBearings)
	End Function
	
	Private Function cBMBentAssignOverwrite_SetNumberBearingsForSteelUGirder(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByVal BearingNumber As Integer, ByVal Include As Boolean, ByVal NumberBearings As Integer) As Integer Implements cBMBentAssignOverwrite.SetNumberBearingsForSteelUGirder
		cBMBentAssignOverwrite_SetNumberBearingsForSteelUGirder = ObjInner.SetNumberBearingsForSteelUGirder(Name, SpanNameBeforeBent, BearingLocation, BearingNumber, Include, NumberBearings)
	End Function
	
	''' <summary>
	''' Passes objInner and version to cWrapper. wBMBentAssign supplies OAPIVersionNumberGUI as the
	''' version when it builds this wrapper.
	''' </summary>
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
