' Forwards the cBMDiaphragmAssign interface to an inner object for diaphragms listed under a Name
' and placed by span name and a Double distance. Unlike the overwrite wrappers, it has no bearing
' or girder number key. SpanName plus DiaphragmDistance picks one diaphragm in Delete, Move,
' GetOneDiaphragm and SetOneDiaphragm. AddNew and Move also return an ErrorMessage string ByRef
' from the inner call.
Option Strict Off
Option Explicit On
Friend Class wBMDiaphragmAssign
	Inherits cWrapper(Of cBMDiaphragmAssign)
	Implements cBMDiaphragmAssign
	
	''' <summary>
	''' Returns the count and two arrays ByRef. Their element types match the SpanName and
	''' DiaphragmDistance keys that the single-diaphragm members take.
	''' </summary>
	Private Function cBMDiaphragmAssign_Count(ByVal Name As String, ByRef NumberDiaphragms As Integer, ByRef SpanName() As String, ByRef DiaphragmDistance() As Double) As Integer Implements cBMDiaphragmAssign.Count
		cBMDiaphragmAssign_Count = ObjInner.Count(Name, NumberDiaphragms, SpanName, DiaphragmDistance)
	End Function
	
	''' <summary>
	''' All placement data goes in ByVal. ErrorMessage is the only ByRef argument, so any text the
	''' inner call writes lands in the caller's variable.
	''' </summary>
	Private Function cBMDiaphragmAssign_AddNew(ByVal Name As String, ByVal SpanName As String, ByVal DiaphragmDistance As Double, ByVal DiaphragmProperty As String, ByVal Location As Integer, ByVal GirderNumber As Integer, ByVal Bearing As String, ByVal ReferenceLine As Integer, ByRef ErrorMessage As String) As Integer Implements cBMDiaphragmAssign.AddNew
		cBMDiaphragmAssign_AddNew = ObjInner.AddNew(Name, SpanName, DiaphragmDistance, DiaphragmProperty, Location, GirderNumber, Bearing, ReferenceLine, ErrorMessage)
	End Function
	
	Private Function cBMDiaphragmAssign_Delete(ByVal Name As String, ByVal SpanName As String, ByVal DiaphragmDistance As Double) As Integer Implements cBMDiaphragmAssign.Delete
		cBMDiaphragmAssign_Delete = ObjInner.Delete(Name, SpanName, DiaphragmDistance)
	End Function
	
	''' <summary>
	''' Takes no distance, so the whole span is covered in one call.
	''' </summary>
	Private Function cBMDiaphragmAssign_DeleteAll(ByVal Name As String, ByVal SpanName As String) As Integer Implements cBMDiaphragmAssign.DeleteAll
		cBMDiaphragmAssign_DeleteAll = ObjInner.DeleteAll(Name, SpanName)
	End Function
	
	''' <summary>
	''' Both distances are passed as Doubles without rounding. How closely DiaphragmDistance must
	''' match a stored value is decided by the inner object.
	''' </summary>
	Private Function cBMDiaphragmAssign_Move(ByVal Name As String, ByVal SpanName As String, ByVal DiaphragmDistance As Double, ByVal NewDiaphragmDistance As Double, ByRef ErrorMessage As String) As Integer Implements cBMDiaphragmAssign.Move
		cBMDiaphragmAssign_Move = ObjInner.Move(Name, SpanName, DiaphragmDistance, NewDiaphragmDistance, ErrorMessage)
	End Function
	
	''' <summary>
	''' Returns five values ByRef for the diaphragm at the given distance. SetOneDiaphragm takes the
	''' same five values ByVal in the same order.
	''' </summary>
	Private Function cBMDiaphragmAssign_GetOneDiaphragm(ByVal Name As String, ByVal SpanName As String, ByVal DiaphragmDistance As Double, ByRef DiaphragmProperty As String, ByRef Location As Integer, ByRef GirderNumber As Integer, ByRef Bearing As String, ByRef ReferenceLine As Integer) As Integer Implements cBMDiaphragmAssign.GetOneDiaphragm
		cBMDiaphragmAssign_GetOneDiaphragm = ObjInner.GetOneDiaphragm(Name, SpanName, DiaphragmDistance, DiaphragmProperty, Location, GirderNumber, Bearing, ReferenceLine)
	End Function
	
	Private Function cBMDiaphragmAssign_SetOneDiaphragm(ByVal Name As String, ByVal SpanName As String, ByVal DiaphragmDistance As Double, ByVal DiaphragmProperty As String, ByVal Location As Integer, ByVal GirderNumber As Integer, ByVal Bearing As String, ByVal ReferenceLine As Integer) As Integer Implements cBMDiaphragmAssign.SetOneDiaphragm
		cBMDiaphragmAssign_SetOneDiaphragm = ObjInner.SetOneDiaphragm(Name, SpanName, DiaphragmDistance, DiaphragmProperty, Location, GirderNumber, Bearing, ReferenceLine)
	End Function
	
	''' <summary>
	''' Fills NumberDiaphragms and seven arrays ByRef in one call. Each array may be replaced by the
	''' inner object rather than filled in place.
	''' </summary>
	Private Function cBMDiaphragmAssign_GetAllDiaphragms(ByVal Name As String, ByRef NumberDiaphragms As Integer, ByRef SpanName() As String, ByRef DiaphragmDistance() As Double, ByRef DiaphragmProperty() As String, ByRef Location() As Integer, ByRef GirderNumber() As Integer, ByRef Bearing() As String, ByRef ReferenceLine() As Integer) As Integer Implements cBMDiaphragmAssign.GetAllDiaphragms
		cBMDiaphragmAssign_GetAllDiaphragms = ObjInner.GetAllDiaphragms(Name, NumberDiaphragms, SpanName, DiaphragmDistance, DiaphragmProperty, Location, GirderNumber, Bearing, ReferenceLine)
	End Function
	
	''' <summary>
	''' Hands objInner and version to cWrapper unchanged.
	''' </summary>
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
