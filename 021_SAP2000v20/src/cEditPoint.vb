''' <summary>
''' NoRefresh was added as the separate member ChangeCoordinates_1 with its own DispId rather than
''' as a change to ChangeCoordinates. This leaves callers of the older signature working, and any
''' further parameter should follow the same pattern. Align, Connect, Disconnect and Merge return
''' NumberPoints and PointName ByRef.
''' </summary>
<System.Runtime.InteropServices.Guid("6426fbc5-9d44-4fbb-b63e-3442dc0de9d4")> _
Public Interface cEditPoint

		'''Aligns the selected points to a specified line of constant X, Y, or Z coordinates.
		'''Returns zero if the points are successfully aligned or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(1)> _
		Function Align(ByVal MyType As Integer, ByVal Ordinate As Double, ByRef NumberPoints As Integer, ByRef PointName() As String) As Integer


		'''Changes the coordinates of a point.
		'''Returns zero if the point is successfully changed or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(2)> _
		Function ChangeCoordinates(ByVal Name As String, ByVal X As Double, ByVal Y As Double, ByVal Z As Double) As Integer


		'''Changes the coordinates of a point.
		'''Returns zero if the point is successfully changed or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(3)> _
		Function ChangeCoordinates_1(ByVal Name As String, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, Optional ByVal NoRefresh As Boolean = False) As Integer


		'''Connects frame objects to the selected points.
		'''Returns zero if objects are successfully connected to the selected points or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(4)> _
		Function Connect(ByRef NumberPoints As Integer, ByRef PointName() As String) As Integer


		'''Disconnects frame objects from the selected point.
		'''Returns zero if the point is successfully disconnected or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(5)> _
		Function Disconnect(ByRef NumberPoints As Integer, ByRef PointName() As String) As Integer


		'''Merges points that lie within a specified separation distance.
		'''Returns zero if the points are successfully merged or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(6)> _
		Function Merge(ByVal MergeTol As Double, ByRef NumberPoints As Integer, ByRef PointName() As String) As Integer


End Interface
