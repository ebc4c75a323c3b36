' Forwards the cBMBentAssignSuperstructureRestrainerOverwrite interface to an inner object.
' Entries are addressed by Name, SpanNameBeforeBent and a GirderNumber rather than a bearing
' location and number. Each member passes its arguments on in order and returns the inner Integer
' unchanged. wBMBentAssign creates one instance on the first read of its
' SuperstructureRestrainerOverwrite property and returns that instance afterwards.
Option Strict Off
Option Explicit On
Friend Class wBMBentAssignSuperstructureRestrainerOverwrite
	Inherits cWrapper(Of cBMBentAssignSuperstructureRestrainerOverwrite)
	Implements cBMBentAssignSuperstructureRestrainerOverwrite
	
	''' <summary>
	''' The result is keyed only by Name and SpanNameBeforeBent. The total and the OverwrittenGirder
	''' array come back through ByRef, so the inner call can supply an array of its own.
	''' </summary>
	Private Function cBMBentAssignSuperstructureRestrainerOverwrite_Count(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByRef NumberOverwriteAssignments As Integer, ByRef OverwrittenGirder() As Integer) As Integer Implements cBMBentAssignSuperstructureRestrainerOverwrite.Count
		cBMBentAssignSuperstructureRestrainerOverwrite_Count = ObjInner.Count(Name, SpanNameBeforeBent, NumberOverwriteAssignments, OverwrittenGirder)
	End Function
	
	''' <summary>
	''' A single GirderNumber is the only key beyond the bent, so each girder holds at most what the
	''' inner object allows under that one number.
	''' </summary>
	Private Function cBMBentAssignSuperstructureRestrainerOverwrite_AddNew(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal GirderNumber As Integer) As Integer Implements cBMBentAssignSuperstructureRestrainerOverwrite.AddNew
		cBMBentAssignSuperstructureRestrainerOverwrite_AddNew = ObjInner.AddNew(Name, SpanNameBeforeBent, GirderNumber)
	End Function
	
	''' <summary>
	''' GirderNumber and GirderNumberToCopy are both integers passed by position. Swapping them
	''' changes which girder each one refers to, and the compiler does not catch it.
	''' </summary>
	Private Function cBMBentAssignSuperstructureRestrainerOverwrite_AddCopy(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal GirderNumber As Integer, ByVal GirderNumberToCopy As Integer) As Integer Implements cBMBentAssignSuperstructureRestrainerOverwrite.AddCopy
		cBMBentAssignSuperstructureRestrainerOverwrite_AddCopy = ObjInner.AddCopy(Name, SpanNameBeforeBent, GirderNumber, GirderNumberToCopy)
	End Function
	
	Private Function cBMBentAssignSuperstructureRestrainerOverwrite_Delete(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal GirderNumber As Integer) As Integer Implements cBMBentAssignSuperstructureRestrainerOverwrite.Delete
		cBMBentAssignSuperstructureRestrainerOverwrite_Delete = ObjInner.Delete(Name, SpanNameBeforeBent, GirderNumber)
	End Function
	
	''' <summary>
	''' This member is named ClearAllOverwrites, where the bearing overwrite wrappers use ClearAll.
	''' The call must match the inner member's exact name, so renaming either side breaks it.
	''' </summary>
	Private Function cBMBentAssignSuperstructureRestrainerOverwrite_ClearAllOverwrites(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal GirderNumber As Integer) As Integer Implements cBMBentAssignSuperstructureRestrainerOverwrite.ClearAllOverwrites
		cBMBentAssignSuperstructureRestrainerOverwrite_ClearAllOverwrites = ObjInner.ClearAllOverwrites(Name, SpanNameBeforeBent, GirderNumber)
	End Function
	
	''' <summary>
	''' The restrainer property is a String paired with an Include flag. The Get returns both ByRef,
	''' and SetRestrainerProperty sends them ByVal.
	''' </summary>
	Private Function cBMBentAssignSuperstructureRestrainerOverwrite_GetRestrainerProperty(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal GirderNumber As Integer, ByRef Include As Boolean, ByRef RestrainerProperty As String) As Integer Implements cBMBentAssignSuperstructureRestrainerOverwrite.GetRestrainerProperty
		cBMBentAssignSuperstructureRestrainerOverwrite_GetRestrainerProperty = ObjInner.GetRestrainerProperty(Name, SpanNameBeforeBent, GirderNumber, Include, RestrainerProperty)
	End Function
	
	Private Function cBMBentAssignSuperstructureRestrainerOverwrite_SetRestrainerProperty(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal GirderNumber As Integer, ByVal Include As Boolean, ByVal RestrainerProperty As String) As Integer Implements cBMBentAssignSuperstructureRestrainerOverwrite.SetRestrainerProperty
		cBMBentAssignSuperstructureRestrainerOverwrite_SetRestrainerProperty = ObjInner.SetRestrainerProperty(Name, SpanNameBeforeBent, GirderNumber, Include, RestrainerProperty)
	End Function
	
	''' <summary>
	''' The restrainer elevation is a Double that passes through unchanged in both the Get and the
	''' Set.
	''' </summary>
	Private Function cBMBentAssignSuperstructureRestrainerOverwrite_GetRestrainerElevation(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal GirderNumber As Integer, ByRef Include As Boolean, ByRef RestrainerElevation As Double) As Integer Implements cBMBentAssignSuperstructureRestrainerOverwrite.GetRestrainerElevation
		cBMBentAssignSuperstructureRestrainerOverwrite_GetRestrainerElevation = ObjInner.GetRestrainerElevation(Name, SpanNameBeforeBent, GirderNumber, Include, RestrainerElevation)
	End Function
	
	Private Function cBMBentAssignSuperstructureRestrainerOverwrite_SetRestrainerElevation(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal GirderNumber As Integer, ByVal Include As Boolean, ByVal RestrainerElevation As Double) As Integer Implements cBMBentAssignSuperstructureRestrainerOverwrite.SetRestrainerElevation
		cBMBentAssignSuperstructureRestrainerOverwrite_SetRestrainerElevation = ObjInner.SetRestrainerElevation(Name, SpanNameBeforeBent, GirderNumber, Include, RestrainerElevation)
	End Function
	
	''' <summary>
	''' Stores nothing beyond what cWrapper keeps from these two arguments.
	''' </summary>
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
