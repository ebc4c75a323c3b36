''' <summary>
''' DispIds do not follow declaration order. Move is 5 but declared first, and the area extrusions
''' take 9 to 11. Keep each member's number when reordering, and do not reuse one. The frame
''' extrusions take their count as an input ByVal: NumberAreas or NumberFrames. The area extrusions
''' instead return NumberSolids ByRef next to an input Number or divisor pair. In
''' ExtrudeAreaToSolidLinearNormal, each Integer count is paired with the Double that follows it.
''' Remove defaults to False, and that default is compiled into callers. The Replicate calls return
''' NumberObjects, ObjectName and ObjectType as outputs. Move, the Replicate calls and several
''' extrusions take no list of objects to act on.
''' </summary>
<System.Runtime.InteropServices.Guid("e62b1a4e-8f3e-4cd4-9d8f-69f131fa2ced")> _
Public Interface cEditGeneral

		'''Moves the selected objects.
		'''Returns zero if the specified objects are successfully moved or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(5)> _
		Function Move(ByVal DX As Double, ByVal DY As Double, ByVal DZ As Double) As Integer


		'''Extrudes selected frame objects to from new shell objects.
		'''Returns zero if the objects are successfully extruded or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(1)> _
		Function ExtrudeFrameToAreaLinear(ByVal Name As String, ByVal PropName As String, ByVal DX As Double, ByVal DY As Double, ByVal DZ As Double, ByVal NumberAreas As Integer, ByRef AreaName() As String, Optional ByVal Remove As Boolean = False) As Integer


		'''Extrudes selected frame objects to from new shell objects.
		'''Returns zero if the objects are successfully extruded or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(2)> _
		Function ExtrudeFrameToAreaRadial(ByVal Name As String, ByVal PropName As String, ByVal RotateAxis As Integer, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal IncrementAng As Double, ByVal TotalRise As Double, ByVal NumberAreas As Integer, ByRef AreaName() As String, Optional ByVal Remove As Boolean = False) As Integer


		'''Extrudes selected point objects to from new frame objects.
		'''Returns zero if the objects are successfully extruded or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(3)> _
		Function ExtrudePointToFrameLinear(ByVal Name As String, ByVal PropName As String, ByVal DX As Double, ByVal DY As Double, ByVal DZ As Double, ByVal NumberFrames As Integer, ByRef FrameName() As String) As Integer


		'''Extrudes selected point objects to from new frame objects.
		'''Returns zero if the objects are successfully extruded or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(4)> _
		Function ExtrudePointToFrameRadial(ByVal Name As String, ByVal PropName As String, ByVal RotateAxis As Integer, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal IncrementAng As Double, ByVal TotalRise As Double, ByVal NumberFrames As Integer, ByRef FrameName() As String) As Integer


		'''Extrudes selected area objects to from new solid objects, using a linear extrusion normal to the face of the shell
		'''Returns zero if the Areas are successfully extruded or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(9)> _
		Function ExtrudeAreaToSolidLinearNormal(ByVal Name As String, ByVal PropName As String, ByVal NPlus3 As Integer, ByVal TPlus3 As Double, ByVal NMinus3 As Integer, ByVal TMinus3 As Double, ByRef NumberSolids As Integer, ByRef SolidName() As String, Optional ByVal Remove As Boolean = False) As Integer


		'''Extrudes selected area objects to from new solid objects, using a linear extrusion.
		'''Returns zero if the Areas are successfully extruded or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(10)> _
		Function ExtrudeAreaToSolidLinearUser(ByVal Name As String, ByVal PropName As String, ByVal DX As Double, ByVal DY As Double, ByVal DZ As Double, ByVal Number As Integer, ByRef NumberSolids As Integer, ByRef SolidName() As String, Optional ByVal Remove As Boolean = False) As Integer


		'''Extrudes selected area object to from a new solid object, using a radial extrusion.
		'''Returns zero if the Areas are successfully extruded or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(11)> _
		Function ExtrudeAreaToSolidRadial(ByVal Name As String, ByVal PropName As String, ByVal RotateAxis As Integer, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal IncrementAng As Double, ByVal TotalRise As Double, ByVal Number As Integer, ByRef NumberSolids As Integer, ByRef SolidName() As String, Optional ByVal Remove As Boolean = False) As Integer


		'''Replicates the selected objects in a specified linear pattern.
		'''Returns zero if the objects in the specified pattern are successfully replicated or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(6)> _
		Function ReplicateLinear(ByVal DX As Double, ByVal DY As Double, ByVal DZ As Double, ByVal Number As Integer, ByRef NumberObjects As Integer, ByRef ObjectName() As String, ByRef ObjectType() As Integer, Optional ByVal Remove As Boolean = False) As Integer


		'''Replicates the selected objects in a specified mirror pattern.
		'''Returns zero if the objects in the specified pattern are successfully replicated or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(7)> _
		Function ReplicateMirror(ByVal Plane As Integer, ByVal X1 As Double, ByVal Y1 As Double, ByVal Z1 As Double, ByVal X2 As Double, ByVal Y2 As Double, ByVal Z2 As Double, ByVal X3 As Double, ByVal Y3 As Double, ByVal Z3 As Double, ByRef NumberObjects As Integer, ByRef ObjectName() As String, ByRef ObjectType() As Integer, Optional ByVal Remove As Boolean = False) As Integer


		'''Replicates the selected objects in a specified radial pattern.
		'''Returns zero if the objects in the specified pattern are successfully replicated or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(8)> _
		Function ReplicateRadial(ByVal RotateAxis As Integer, ByVal X1 As Double, ByVal Y1 As Double, ByVal Z1 As Double, ByVal X2 As Double, ByVal Y2 As Double, ByVal Z2 As Double, ByVal Number As Integer, ByVal Ang As Double, ByRef NumberObjects As Integer, ByRef ObjectName() As String, ByRef ObjectType() As Integer, Optional ByVal Remove As Boolean = False) As Integer


End Interface
