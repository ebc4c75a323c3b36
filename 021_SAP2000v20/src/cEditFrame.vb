''' <summary>
''' Num is an input in DivideByRatio but a ByRef output in DivideAtIntersections, where it returns
''' how many pieces were made. Keep that difference when changing either signature. NewName is ByRef
''' in all three divide calls, so the callee can supply an array of whatever length it needs. The
''' caller should not rely on a preset size. Item2 in Extend and Trim is optional, so both can be
''' called with a single item.
''' </summary>
<System.Runtime.InteropServices.Guid("dace4177-2bc1-4726-acdf-23d9c1cd0e98")> _
Public Interface cEditFrame

		'''Reconnects a frame object to different connectivity.
		'''Returns zero if the frame is successfully changed or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(1)> _
		Function ChangeConnectivity(ByVal Name As String, ByVal Point1 As String, ByVal Point2 As String) As Integer


		'''Divides one or more selected frame objects into two or more frame objects at a specified distance from the I-End of the object.
		'''Returns zero if the divide is successful or nonzero if an error occurs (for example, if the specified distance is too small, too large, or not from the I- to the J-End of a selected frame object).
		<System.Runtime.InteropServices.DispId(2)> _
		Function DivideAtDistance(ByVal Name As String, ByVal Dist As Double, ByVal IEnd As Boolean, ByRef NewName() As String) As Integer


		'''Divides one or more selected frame objects at its intersection with other frame or cable objects.
		'''Returns zero if the divide is successful or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(3)> _
		Function DivideAtIntersections(ByVal Name As String, ByRef Num As Integer, ByRef NewName() As String) As Integer


		'''Divides one or more selected frame objects into two or more frame objects using a prescribed ratio at the I-End of the object.
		'''Returns zero if the divide is successful or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(4)> _
		Function DivideByRatio(ByVal Name As String, ByVal Num As Integer, ByVal Ratio As Double, ByRef NewName() As String) As Integer


		'''Extends or shortens a selected frame object to the specified line or plane.
		'''Returns zero if the extend is successful or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(5)> _
		Function Extend(ByVal Name As String, ByVal IEnd As Boolean, ByVal JEnd As Boolean, ByVal Item1 As String, Optional ByVal Item2 As String = "") As Integer


		'''Join selected frame objects.  These frame objects must be collinear, must have the same material and release assignments, and must be connected and joined at middle (null end connection).
		'''Returns zero if the frame objects are successfully joined or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(6)> _
		Function Join(ByVal Name As String, ByVal Item2 As String) As Integer


		'''Trims a frame object, or an edge of a shell, to where it intersects a specified line or plane.
		'''Returns zero if the object is successfully trimmed or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(7)> _
		Function Trim(ByVal Name As String, ByVal IEnd As Boolean, ByVal JEnd As Boolean, ByVal Item1 As String, Optional ByVal Item2 As String = "") As Integer


End Interface
