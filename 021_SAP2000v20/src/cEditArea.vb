''' <summary>
''' In ChangeConnectivity, NumberPoints is passed ByVal as an input and should match the length of
''' Point. Divide takes N1 and N2 defaulting to 2, and three sizes defaulting to 0. Which of these
''' applies depends on MeshType. Its many optional flags mean that inserting a parameter anywhere
''' but the end changes what positional callers pass. ExpandShrink, Merge, PointAdd and PointRemove
''' take no name, so they act only on the current selection.
''' </summary>
<System.Runtime.InteropServices.Guid("630a607a-b113-4dd3-a2f4-869d3c806b6a")> _
Public Interface cEditArea

		'''Reconnects an area object to different connectivity.
		'''Returns zero if the areas is successfully changed or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(1)> _
		Function ChangeConnectivity(ByVal Name As String, ByVal NumberPoints As Integer, ByRef Point() As String) As Integer


		'''Divides the selected area object into multiple areas using a simple mesh controlled by one or two divisors.
		'''Returns zero if the area is successfully divided or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(2)> _
		Function Divide(ByVal Name As String, ByVal MeshType As Integer, ByRef NumberAreas As Integer, ByRef AreaName() As String, Optional ByVal N1 As Integer = 2, Optional ByVal N2 As Integer = 2, Optional ByVal MaxSize1 As Double = 0, Optional ByVal MaxSize2 As Double = 0, Optional ByVal PointOnEdgeFromGrid As Boolean = False, Optional ByVal PointOnEdgeFromLine As Boolean = False, Optional ByVal PointOnEdgeFromPoint As Boolean = False, Optional ByVal ExtendCookieCutLines As Boolean = False, Optional ByVal Rotation As Double = 0, Optional ByVal MaxSizeGeneral As Double = 0, Optional ByVal LocalAxesOnEdge As Boolean = False, Optional ByVal LocalAxesOnFace As Boolean = False, Optional ByVal RestraintsOnEdge As Boolean = False, Optional ByVal RestraintsOnFace As Boolean = False) As Integer


		'''Expands or shrinks the selected area objects.
		'''Returns zero if the areas are successfully expanded or shrunk, or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(3)> _
		Function ExpandShrink(ByVal OffsetType As Integer, ByVal Offset As Double) As Integer


		'''Merges selected Areas that share common edge points into a single Area object.
		'''Returns zero if the Areas are successfully merged or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(4)> _
		Function Merge(ByRef NumberAreas As Integer, ByRef AreaName() As String) As Integer


		'''Adds points to an Area between existing points. 
		'''Returns zero if the point is successfully added or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(5)> _
		Function PointAdd() As Integer


		'''Removes points from an Area that do not define the edge of the Area.
		'''Returns zero if the points are successfully removed or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(6)> _
		Function PointRemove() As Integer


End Interface
