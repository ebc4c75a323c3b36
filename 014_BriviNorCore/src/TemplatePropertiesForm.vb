' Hosts a dialog that edits a foundation template: the template object in BridgePierData feeds
' both a property grid with a picture and a DirectX 3D preview. Load builds the 3D toolbar and
' starts the render system and world, then either asks for a template or shows the one supplied.
' Every edit in the grid or toolbar regenerates SapModel from the template and rebuilds the 3D
' scene from it. Scene building turns the model into solid triangles, or into wireframe lines and
' unshaded triangles, then adds axes, labels and an optional floor; on a reset it fits a
' perspective camera to the model bounds. Mouse and toolbar events are forwarded to the render
' system, which redraws after each one, and a resize state flag suppresses painting while the
' window is being dragged.
Imports ZENLELIX.NAUtil.Common
Imports ZenleLixExternalEntity
Imports BelvoTec
Imports ZENLELIX.ZenvoTia.DX11.System
Imports ZENLELIX.ZenvoTia.DX11.Graphics
Imports ZENLELIX.NAUtil
Imports ZENLELIX.ZenvoTia

Public Class TemplatePropertiesForm

#Region "3D Members View"

	''' <summary>
	''' When False the floor mesh is not built and the graphics object is told to hide the floor.
	''' </summary>
	Private mShowFloor As Boolean = False

	''' <summary>
	''' Render system; it is left Nothing when any setup step fails, and the paint and mouse
	''' handlers check for Nothing before using it.
	''' </summary>
	Private System3D As ZENLELIX.ZenvoTia.DX11.System.System
	Private View3Dhandler As IntPtr
	''' <summary>
	''' Camera target and position, taken from the shared view setting on a reset or read back from
	''' the live camera on a rebuild, then passed to InitializeCamera.
	''' </summary>
	Private FocusPosition As SharpDX.Vector3
	Private EyePosition As SharpDX.Vector3
	''' <summary>
	''' Snapshot of the engine's clip planes and zoom, captured when a rebuild keeps the current
	''' view.
	''' </summary>
	Private ScreenNear As Single
	Private ScreenDepth As Single
	Private ZoomFactor As Single
	''' <summary>
	''' Length of each drawn global axis in database units, chosen per length unit on every rebuild;
	''' the labels sit at 1.1 times this.
	''' </summary>
	Private AxesLength As Double
	Private AxesLabelHeight As Double
	''' <summary>
	''' When True, a reset fits the camera through SetProjectionMatrixParameters after the
	''' view-setting eye and focus are applied.
	''' </summary>
	Private UseProjection As Boolean = True
	''' <summary>
	''' Threshold below which a box extent counts as flat and a cross product counts as degenerate.
	''' </summary>
	Private tol As Double = 0.0001

	''' <summary>
	''' Vertex record used only to build the floor; position, normal and texture coordinates are
	''' copied into the engine's model format, and the color field is not copied.
	''' </summary>
	Public Structure Data3D
		Public pos As SharpDX.Vector4
		Public norm As SharpDX.Vector3
		Public color As SharpDX.Vector4
		Public tex As SharpDX.Vector2
	End Structure

	''' <summary>
	''' Fits the picture box to the central 80 percent of the primary screen's working area, then
	''' runs the engine's setup chain. Each step runs only if the previous one reported success, and
	''' an exception at any step counts as failure. On failure System3D is reset to Nothing, so
	''' later code treats the 3D view as absent. Example: a 1920 by 1040 working area gives a 1536
	''' by 832 box at (192, 104).
	''' </summary>
	Private Sub InitializeView3DSystem()
		'Size the drawing surface on the working area of the screen
		picMain.Width = CInt(0.8 * Screen.PrimaryScreen.WorkingArea.Width)
		picMain.Height = CInt(0.8 * Screen.PrimaryScreen.WorkingArea.Height)
		picMain.Left = CInt(0.1 * Screen.PrimaryScreen.WorkingArea.Width)
		picMain.Top = CInt(0.1 * Screen.PrimaryScreen.WorkingArea.Height)

		Dim isReady As Boolean = False
		Try
			View3Dhandler = picMain.Handle
			System3D = New ZENLELIX.ZenvoTia.DX11.System.System
			isReady = System3D.InitializeConfiguration("Dx view", picMain.Width, picMain.Height)
			If isReady Then
				System3D.InitializeWindows(picMain)
			End If
			If isReady Then
				isReady = System3D.InitializeInput()
			End If
			If isReady Then
				Dim errors() As String = New String() {}
				isReady = System3D.InitializeGraphics(picMain, errors)
			End If
		Catch ex As Exception
			isReady = False
		End Try

		If Not isReady Then
			System3D = Nothing
		End If
	End Sub

	''' <summary>
	''' Prepares the Direct3D device, shaders, lights and render texture on the picture box handle,
	''' sets a Z-up camera with perspective, fixes the mouse mode to rotation, then starts the
	''' engine loop. It does nothing if the system failed to start, and it must run after
	''' InitializeView3DSystem and before any model is drawn.
	''' </summary>
	Private Sub InitializeView3DWorld()
		If System3D IsNot Nothing Then
			Dim walkStep As Double
			Dim errors() As String

			With System3D.Graphics
				.Clear()
				errors = New String() {}
				.InitializeD3D(System3D.Configuration, View3Dhandler, errors)
				.InitializeLightShader(View3Dhandler)
				.InitializeLight()
				.InitializeSpotLightShader(View3Dhandler)
				.InitializeSpotLight()
				.InitializeColorShader(View3Dhandler)
				.InitializeTextureShader(View3Dhandler)
				.InitializeReflectionShader(View3Dhandler)
				.InitializeRenderTexture(View3Dhandler, System3D.Configuration.Width, System3D.Configuration.Height)
				.InitializeDepthShader(View3Dhandler)
				.InitializeShadowShader(View3Dhandler)
				' The camera up vector is +Z, matching the Z-up convention used by the axes, the
				' floor at MinZ and the projection fit.
				.Camera.UpX = 0
				.Camera.UpY = 0
				.Camera.UpZ = 1
				System3D.OrthoView = 0
				System3D.SetPerspective(True)
				System3D.CurrentMouseMode = "DynamicRotation"
				System3D.FixedMouseMode = True
			End With

			' The walk step is one tenth of the template length factor for the model's database
			' length unit.
			walkStep = ZENLELIX.ZenvoTia.cUnits.Factor.TemplateLengths(CType(ZENLELIX.ZenvoTia.xApplication.ObjectModel, ZENLELIX.ZenvoTia.cModel).DatabaseUnits.Length) / 10
			System3D.SetWalkStep(walkStep)

			errors = New String() {}
			System3D.Run(picMain, errors)
		End If
	End Sub

	''' <summary>
	''' Used on a reset: the bounds go to the shared view setting, and its focus and eye are taken,
	''' with the eye X mirrored and the eye Y halved. Clip planes and zoom are then scaled from the
	''' eye-to-focus distance. Example: a distance of 50 gives a near plane of 0.5, a depth of 500
	''' and a zoom factor of 0.5.
	''' </summary>
	Private Sub InitializeView3DEyeFocus(ByVal inBounds As ZENLELIX.NAUtil.Gr3D.sBounds3D)
		inBounds.ExpandShrink(0.15, 0.15, 0.15, False)
		xApp.DisplaySettings.ViewSetting.SetView(inBounds)

		FocusPosition = New SharpDX.Vector3(CSng(xApp.DisplaySettings.ViewSetting.Focus.X),
											CSng(xApp.DisplaySettings.ViewSetting.Focus.Y),
											CSng(xApp.DisplaySettings.ViewSetting.Focus.Z))
		EyePosition = New SharpDX.Vector3(CSng(-xApp.DisplaySettings.ViewSetting.Eye.X),
										  CSng(xApp.DisplaySettings.ViewSetting.Eye.Y / 2),
										  CSng(xApp.DisplaySettings.ViewSetting.Eye.Z))

		Dim distance As Double = (EyePosition - FocusPosition).Length()
		System3D.SetScreenNear(CSng(distance * 0.01))
		System3D.SetScreendepth(CSng(distance * 10))
		System3D.SetZoomFactor(CSng(distance * 0.01))
	End Sub

	''' <summary>
	''' Used when a rebuild keeps the view: reads the live camera position and focus back so
	''' InitializeCamera can restore them, and records the current clip planes and zoom.
	''' </summary>
	Private Sub InitializeView3DEyeFocus()
		EyePosition = System3D.Graphics.Camera.GetPosition()
		FocusPosition = System3D.Graphics.Camera.GetFocus()
		ScreenNear = System3D.Configuration.ScreenNear
		ScreenDepth = System3D.Configuration.ScreenDepth
		ZoomFactor = System3D.ZoomFactor
	End Sub

	''' <summary>
	''' Rebuilds the whole 3D scene from SapModel and BridgePierData. With no template it blanks the
	''' view and disables the engine. Otherwise it picks the camera source and loads either extruded
	''' solids or wireframe lines and areas. It then adds the optional floor, the axes and their
	''' labels. Finally it either refits the camera and triggers a reset (resetEyeFocus True) or
	''' forces a redraw at the current view.
	''' </summary>
	Private Sub InitializeView3DViewFromModel(ByVal resetEyeFocus As Boolean)
		If System3D IsNot Nothing Then
			If BridgePierData Is Nothing Then
				' The engine stays disabled until a later call finds a template and enables it
				' again.
				System3D.Graphics.Clear()
				System3D.RenderFrameBlank()
				System3D.Enabled = False
				Exit Sub
			End If

			If Not System3D.Enabled Then
				System3D.Enabled = True
			End If

			' Solid 32 by 32 textures: the three extruded groups take their colors from the
			' display options, while lines and unshaded areas use fixed grays.
			Dim columnImage As Bitmap = GetImageWithFillColor1(ColorModule.ColorToRGB(xApp.DisplayOptions.Columns), 32)
			Dim footingImage As Bitmap = GetImageWithFillColor1(ColorModule.ColorToRGB(xApp.DisplayOptions.Footings), 32)
			Dim pileImage As Bitmap = GetImageWithFillColor1(ColorModule.ColorToRGB(xApp.DisplayOptions.Piles), 32)
			Dim lineImage As Bitmap = GetImageWithFillColor1(RGB(119, 136, 153), 32)
			Dim areaImage As Bitmap = GetImageWithFillColor1(RGB(240, 240, 240), 32)

			' The bounds drive the reset camera, the floor extent and the projection fit.
			Dim bounds As ZENLELIX.NAUtil.Gr3D.sBounds3D = BridgePierData.ComputeBounds()
			bounds.ComputeSize()

			With System3D.Graphics
				' Clearing first drops all previous geometry, so every piece below, including the
				' axes, is reloaded on each rebuild.
				.Clear()

				If resetEyeFocus Then
					Call InitializeView3DEyeFocus(bounds)
				Else
					Call InitializeView3DEyeFocus()
				End If

				' Both branches above leave EyePosition and FocusPosition ready for this call.
				.InitializeCamera(EyePosition.X, EyePosition.Y, EyePosition.Z, FocusPosition.X, FocusPosition.Y, FocusPosition.Z)

				If xApp.DisplayOptions.Extruded Then
					' Slots 0, 1 and 2 hold columns, footings and piles; a Nothing slot means that
					' group has no triangles and is skipped.
					Dim models As List(Of ZENLELIX.ZenvoTia.DX11.Graphics.Model.ModelFormat()) = GetModelData()
					If models(0) IsNot Nothing Then
						.InitializeOneModel(models(0), True, columnImage)
					End If
					If models(1) IsNot Nothing Then
						.InitializeOneModel(models(1), True, footingImage)
					End If
					If models(2) IsNot Nothing Then
						.InitializeOneModel(models(2), True, pileImage)
					End If
				Else
					' Wireframe mode loads area outlines, frame members as lines and area faces as
					' unshaded triangles, one piece per call.
					Dim modelLines As List(Of ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat()) = GetModelLines()
					Dim frameLines As List(Of ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat())
					Dim unshadedAreas As List(Of ZENLELIX.ZenvoTia.DX11.Graphics.UnShaddedAreas.ModelFormat())

					For i As Integer = 0 To modelLines.Count - 1
						.InitializeLines(modelLines(i), lineImage)
					Next

					frameLines = GetModelFrameLines()
					For i As Integer = 0 To frameLines.Count - 1
						.InitializeFrameLines(frameLines(i), lineImage)
					Next

					unshadedAreas = GetModelAreasUnshaded()
					For i As Integer = 0 To unshadedAreas.Count - 1
						.InitializeUnShaddedAreas(unshadedAreas(i), areaImage)
					Next
				End If

				' The flag is set on every rebuild, but the floor mesh itself is built only when
				' the floor is shown.
				.DoNotShowFloor = Not mShowFloor
				If mShowFloor Then
					.InitializeFloorModel(GetModelFloor(bounds), areaImage)
				End If
			End With

			' Axis length in database units is 100 times the length factor for millimeter and
			' centimeter, and 2.5 times it for meter, foot and inch; any other unit keeps the
			' previous AxesLength. Example: a length factor of 1 in meters gives axes 2.5 long,
			' with labels at 2.75.
			Select Case ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit
				Case ZENLELIX.NAUtil.Common.eLengthUnitType.Millimeter, ZENLELIX.NAUtil.Common.eLengthUnitType.Centimeter
					AxesLength = 100 * xApp.GetLengthFactor()
				Case ZENLELIX.NAUtil.Common.eLengthUnitType.Meter, ZENLELIX.NAUtil.Common.eLengthUnitType.Foot, ZENLELIX.NAUtil.Common.eLengthUnitType.Inch
					AxesLength = 2.5 * xApp.GetLengthFactor()
			End Select
			AxesLabelHeight = 1.2

			Call RenderGlobalAxes()
			Call RenderGlobalAxesLabel()

			' On a reset the camera is fitted around the bounds with a 30 degree aperture, a plan
			' angle of -35 degrees, a 45 degree elevation and Z up. ToolReset is then clicked, and
			' the method returns before the synthetic mouse move used for ordinary rebuilds.
			If resetEyeFocus Then
				If UseProjection Then
					SetProjectionMatrixParameters(30, -35, 45, bounds.MinX, bounds.MaxX, bounds.MinY, bounds.MaxY, bounds.MinZ, bounds.MaxZ, 0, 0, 1)
				End If
				ToolReset.PerformClick()
				Exit Sub
			End If

			' A synthetic mouse move at the picture center makes the engine redraw with the kept
			' camera.
			Call picMain_Refresh_Move()
		End If
	End Sub

	''' <summary>
	''' Splits the template's triangles into three fixed slots by DisplayTag: 0 for COLUMN, 1 for
	''' FOOTING and 2 for PILE. Null entries and other tags are dropped. The list always has three
	''' items, and a slot stays Nothing when its group is empty, which InitializeView3DViewFromModel
	''' checks before loading each slot.
	''' </summary>
	Private Function GetModelData() As List(Of ZENLELIX.ZenvoTia.DX11.Graphics.Model.ModelFormat())
		Dim models As New List(Of ZENLELIX.ZenvoTia.DX11.Graphics.Model.ModelFormat())
		models.Add(Nothing)
		models.Add(Nothing)
		models.Add(Nothing)

		Dim triangles As ZENLELIX.NAUtil.Gr3D.cGMEntities = BridgePierData.GetTriangles(xApp.DisplaySettings)
		Dim columns As New ZENLELIX.NAUtil.Gr3D.cGMEntities
		Dim footings As New ZENLELIX.NAUtil.Gr3D.cGMEntities
		Dim piles As New ZENLELIX.NAUtil.Gr3D.cGMEntities

		For i As Integer = 0 To triangles.Items.Count - 1
			If triangles(i) IsNot Nothing Then
				Select Case triangles(i).DisplayTag
					Case "COLUMN"
						columns.Add(triangles(i))
					Case "FOOTING"
						footings.Add(triangles(i))
					Case "PILE"
						piles.Add(triangles(i))
				End Select
			End If
		Next

		If columns.Count() > 0 Then
			models(0) = GMtoMF(columns)
		End If
		If footings.Count() > 0 Then
			models(1) = GMtoMF(footings)
		End If
		If piles.Count() > 0 Then
			models(2) = GMtoMF(piles)
		End If

		Return models
	End Function

	''' <summary>
	''' Flattens triangles into a vertex array, three vertices per triangle with per-vertex normals.
	''' Corners are written in the order Pt3, Pt2, Pt1, which reverses the stored winding. Texture
	''' coordinates for those three are (0,0), (1,0) and (0,1). The array is sized as if every
	''' entity were a triangle; non-triangle entities are skipped and the array is trimmed to the
	''' vertices written. Example: 5 entities with 4 triangles allocate 15 slots and return 12.
	''' </summary>
	Private Function GMtoMF(ByVal myGMEnts As ZENLELIX.NAUtil.Gr3D.cGMEntities) As ZENLELIX.ZenvoTia.DX11.Graphics.Model.ModelFormat()
		Dim count As Integer = myGMEnts.Items.Count
		Dim vertices(count * 3 - 1) As ZENLELIX.ZenvoTia.DX11.Graphics.Model.ModelFormat
		Dim index As Integer = -1

		For i As Integer = 0 To count - 1
			If TypeOf myGMEnts(i) Is ZENLELIX.NAUtil.Gr3D.cGMTriangle Then
				Dim triangle As ZENLELIX.NAUtil.Gr3D.cGMTriangle = CType(myGMEnts(i), ZENLELIX.NAUtil.Gr3D.cGMTriangle)

				index += 1
				With vertices(index)
					.x = CSng(triangle.Pt3.X)
					.y = CSng(triangle.Pt3.Y)
					.z = CSng(triangle.Pt3.Z)
					.nx = CSng(triangle.N3.X)
					.ny = CSng(triangle.N3.Y)
					.nz = CSng(triangle.N3.Z)
					.tu = 0
					.tv = 0
				End With

				index += 1
				With vertices(index)
					.x = CSng(triangle.Pt2.X)
					.y = CSng(triangle.Pt2.Y)
					.z = CSng(triangle.Pt2.Z)
					.nx = CSng(triangle.N2.X)
					.ny = CSng(triangle.N2.Y)
					.nz = CSng(triangle.N2.Z)
					.tu = 1
					.tv = 0
				End With

				index += 1
				With vertices(index)
					.x = CSng(triangle.Pt1.X)
					.y = CSng(triangle.Pt1.Y)
					.z = CSng(triangle.Pt1.Z)
					.nx = CSng(triangle.N1.X)
					.ny = CSng(triangle.N1.Y)
					.nz = CSng(triangle.N1.Z)
					.tu = 0
					.tv = 1
				End With
			End If
		Next

		If index > -1 Then
			ReDim Preserve vertices(index)
		End If

		Return vertices
	End Function

	''' <summary>
	''' Builds one segment per non-null frame, from its first end point to its second. It is colored
	''' by the frame property's material usage, with 1 as the second color argument.
	''' </summary>
	Private Function GetModelFrameLines() As List(Of ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat())
		Dim frameLines As New List(Of ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat())

		For i As Integer = 0 To SapModel.Frames.Count - 1
			If SapModel.Frames(i) IsNot Nothing Then
				Dim frame As cSAPFrame = SapModel.Frames(i)
				Dim lineColor As SharpDX.Color4 = xApp.DisplayOptions.GetColorOf(frame.FrameProp.MatUsage, 1)
				Dim line(2) As ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat

				line(0) = New ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat
				With line(0)
					.x = CSng(frame.X1)
					.y = CSng(frame.Y1)
					.z = CSng(frame.Z1)
					.clr = lineColor
				End With

				line(1) = New ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat
				With line(1)
					.x = CSng(frame.X2)
					.y = CSng(frame.Y2)
					.z = CSng(frame.Z2)
					.clr = lineColor
				End With

				frameLines.Add(line)
			End If
		Next

		Return frameLines
	End Function

	''' <summary>
	''' Splits each non-null area into two triangles from its corners: points 1, 2 and 3 form the
	''' first, and points 1, 3 and 4 form the second. Both use the material-usage color with 0.5 as
	''' the second argument, and points beyond the fourth are not used. Example: a quad with corners
	''' A, B, C and D at indices 1 to 4 yields triangles ABC and ACD, which share the diagonal AC.
	''' </summary>
	Private Function GetModelAreasUnshaded() As List(Of ZENLELIX.ZenvoTia.DX11.Graphics.UnShaddedAreas.ModelFormat())
		Dim areas As New List(Of ZENLELIX.ZenvoTia.DX11.Graphics.UnShaddedAreas.ModelFormat())

		For i As Integer = 0 To SapModel.Areas.Count - 1
			If SapModel.Areas(i) IsNot Nothing Then
				Dim area As cSapArea = SapModel.Areas(i)
				Dim areaColor As SharpDX.Color4 = xApp.DisplayOptions.GetColorOf(area.MatUsage, 0.5)
				Dim firstTriangle As ZENLELIX.ZenvoTia.DX11.Graphics.UnShaddedAreas.ModelFormat() = New ZENLELIX.ZenvoTia.DX11.Graphics.UnShaddedAreas.ModelFormat() {}
				Dim secondTriangle As ZENLELIX.ZenvoTia.DX11.Graphics.UnShaddedAreas.ModelFormat() = New ZENLELIX.ZenvoTia.DX11.Graphics.UnShaddedAreas.ModelFormat() {}

				' Corners are taken from index 1 up to Count minus 1; index 0 is never read here.
				For j As Integer = 1 To area.Points.Count() - 1
					Dim point As ZENLELIX.NAUtil.Gr3D.sPoint3D = area.Points(j)
					Dim vertex As ZENLELIX.ZenvoTia.DX11.Graphics.UnShaddedAreas.ModelFormat
					vertex = New ZENLELIX.ZenvoTia.DX11.Graphics.UnShaddedAreas.ModelFormat
					vertex.x = CSng(point.X)
					vertex.y = CSng(point.Y)
					vertex.z = CSng(point.Z)
					vertex.clr = areaColor

					' Corners 1 and 3 go into both triangles, forming the shared diagonal; each
					' ReDim Preserve grows the array by one slot before the vertex is appended.
					If j = 1 Or j = 3 Then
						ReDim Preserve firstTriangle(firstTriangle.Count())
						firstTriangle(firstTriangle.Count() - 1) = vertex
						ReDim Preserve secondTriangle(secondTriangle.Count())
						secondTriangle(secondTriangle.Count() - 1) = vertex
					ElseIf j = 2 Then
						ReDim Preserve firstTriangle(firstTriangle.Count())
						firstTriangle(firstTriangle.Count() - 1) = vertex
					ElseIf j = 4 Then
						ReDim Preserve secondTriangle(secondTriangle.Count())
						secondTriangle(secondTriangle.Count() - 1) = vertex
					End If
				Next

				areas.Add(firstTriangle)
				areas.Add(secondTriangle)
			End If
		Next

		Return areas
	End Function

	''' <summary>
	''' Draws the closed outline of each non-null area as separate segments between consecutive
	''' corners, wrapping from the last corner back to the first. Segments are colored by material
	''' usage.
	''' </summary>
	Private Function GetModelLines() As List(Of ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat())
		Dim modelLines As New List(Of ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat())

		For i As Integer = 0 To SapModel.Areas.Count - 1
			If SapModel.Areas(i) IsNot Nothing Then
				Dim area As cSapArea = SapModel.Areas(i)
				Dim lineColor As SharpDX.Color4 = xApp.DisplayOptions.GetColorOf(area.MatUsage, 1)
				Dim line() As ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat

				For j As Integer = 1 To area.Points.Count() - 1
					' Wraps to corner 1 after the last corner. Example: with corners at indices 1
					' to 4 (Count 5), j = 1, 2, 3 pair with 2, 3, 4, and j = 4 gives 4 Mod 4 + 1 =
					' 1.
					Dim nextIndex As Integer = j Mod (area.Points.Count() - 1) + 1
					Dim startPoint As ZENLELIX.NAUtil.Gr3D.sPoint3D = area.Points(j)
					Dim endPoint As ZENLELIX.NAUtil.Gr3D.sPoint3D = area.Points(nextIndex)

					line = New ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat(2) {}
					Dim vertex As ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat

					vertex = New ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat
					vertex.x = CSng(startPoint.X)
					vertex.y = CSng(startPoint.Y)
					vertex.z = CSng(startPoint.Z)
					vertex.clr = lineColor
					line(0) = vertex

					vertex = New ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat
					vertex.x = CSng(endPoint.X)
					vertex.y = CSng(endPoint.Y)
					vertex.z = CSng(endPoint.Z)
					vertex.clr = lineColor
					line(1) = vertex

					modelLines.Add(line)
				Next
			End If
		Next

		Return modelLines
	End Function

	''' <summary>
	''' Converts the floor vertices into the engine's model format, copying position, normal and
	''' texture coordinates one vertex at a time.
	''' </summary>
	Private Function GetModelFloor(ByVal tB As ZENLELIX.NAUtil.Gr3D.sBounds3D) As ZENLELIX.ZenvoTia.DX11.Graphics.Model.ModelFormat()
		Dim vertexList As New List(Of Data3D)
		Dim floor() As ZENLELIX.ZenvoTia.DX11.Graphics.Model.ModelFormat

		Dim vertices() As Data3D = GetVerticesForFloor(tB)
		For i As Integer = 0 To UBound(vertices)
			vertexList.Add(vertices(i))
		Next

		Dim lastIndex As Integer = vertexList.Count - 1
		floor = New ZENLELIX.ZenvoTia.DX11.Graphics.Model.ModelFormat(lastIndex) {}
		For j As Integer = 0 To lastIndex
			With floor(j)
				.x = vertexList(j).pos.X
				.y = vertexList(j).pos.Y
				.z = vertexList(j).pos.Z
				.nx = vertexList(j).norm.X
				.ny = vertexList(j).norm.Y
				.nz = vertexList(j).norm.Z
				.tu = vertexList(j).tex.X
				.tv = vertexList(j).tex.Y
			End With
		Next

		Return floor
	End Function

	''' <summary>
	''' Builds a horizontal square at the model's lowest Z as two triangles, (x1,y1)-(x2,y1)-(x2,y2)
	''' and (x1,y1)-(x2,y2)-(x1,y2), all with a +Z normal. Each plan size is at least 1, both take
	''' the larger of the two, and the bounds are extended by that size on every side. Example: X
	''' from 0 to 10 and Y from 0 to 4 give a size of 10, so the floor spans X -10 to 20 and Y -10
	''' to 14.
	''' </summary>
	Private Function GetVerticesForFloor(ByVal tB As ZENLELIX.NAUtil.Gr3D.sBounds3D) As Data3D()
		Dim vertices(5) As Data3D
		Dim textureScale As Double = 1
		Dim index As Integer = -1

		Dim normal As New SharpDX.Vector3(0, 0, 1)
		normal.Normalize()
		Dim floorColor As New SharpDX.Vector4(0.25, 0.25, 0.25, 1)

		Dim x1, y1, x2, y2, z As Double
		Dim sizeX As Double = Math.Max(Math.Abs(tB.MaxX - tB.MinX), 1)
		Dim sizeY As Double = Math.Max(Math.Abs(tB.MaxY - tB.MinY), 1)
		If sizeX > sizeY Then
			sizeY = sizeX
		Else
			sizeX = sizeY
		End If

		x1 = tB.MinX - sizeX
		x2 = tB.MaxX + sizeX
		y1 = tB.MinY - sizeY
		y2 = tB.MaxY + sizeY
		z = tB.MinZ

		index += 1
		vertices(index).pos = New SharpDX.Vector4(CSng(x1), CSng(y1), CSng(z), 0)
		vertices(index).norm = New SharpDX.Vector3(normal.X, normal.Y, normal.Z)
		vertices(index).color = floorColor
		' Texture coordinates equal the world X and Y divided by textureScale, which is 1 here, so
		' the texture is laid out per model unit.
		vertices(index).tex = New SharpDX.Vector2(CSng(vertices(index).pos.X / textureScale), CSng(vertices(index).pos.Y / textureScale))

		index += 1
		vertices(index).pos = New SharpDX.Vector4(CSng(x2), CSng(y1), CSng(z), 0)
		vertices(index).norm = New SharpDX.Vector3(normal.X, normal.Y, normal.Z)
		vertices(index).color = floorColor
		vertices(index).tex = New SharpDX.Vector2(CSng(vertices(index).pos.X / textureScale), CSng(vertices(index).pos.Y / textureScale))

		index += 1
		vertices(index).pos = New SharpDX.Vector4(CSng(x2), CSng(y2), CSng(z), 0)
		vertices(index).norm = New SharpDX.Vector3(normal.X, normal.Y, normal.Z)
		vertices(index).color = floorColor
		vertices(index).tex = New SharpDX.Vector2(CSng(vertices(index).pos.X / textureScale), CSng(vertices(index).pos.Y / textureScale))

		index += 1
		vertices(index).pos = New SharpDX.Vector4(CSng(x1), CSng(y1), CSng(z), 0)
		vertices(index).norm = New SharpDX.Vector3(normal.X, normal.Y, normal.Z)
		vertices(index).color = floorColor
		vertices(index).tex = New SharpDX.Vector2(CSng(vertices(index).pos.X / textureScale), CSng(vertices(index).pos.Y / textureScale))

		index += 1
		vertices(index).pos = New SharpDX.Vector4(CSng(x2), CSng(y2), CSng(z), 0)
		vertices(index).norm = New SharpDX.Vector3(normal.X, normal.Y, normal.Z)
		vertices(index).color = floorColor
		vertices(index).tex = New SharpDX.Vector2(CSng(vertices(index).pos.X / textureScale), CSng(vertices(index).pos.Y / textureScale))

		index += 1
		vertices(index).pos = New SharpDX.Vector4(CSng(x1), CSng(y2), CSng(z), 0)
		vertices(index).norm = New SharpDX.Vector3(normal.X, normal.Y, normal.Z)
		vertices(index).color = floorColor
		vertices(index).tex = New SharpDX.Vector2(CSng(vertices(index).pos.X / textureScale), CSng(vertices(index).pos.Y / textureScale))

		Return vertices
	End Function

	''' <summary>
	''' Returns a Size by Size bitmap filled pixel by pixel with one opaque color, used as a flat
	''' texture for a whole mesh group.
	''' </summary>
	Private Function GetImageWithFillColor1(ByVal inColor As Integer, ByVal Size As Integer) As Bitmap
		Dim fillImage As New Bitmap(Size, Size)
		Dim fillColor As Color = GetColorFromInteger(inColor, 255)

		Dim x, y As Integer
		For y = 0 To Size - 1
			For x = 0 To Size - 1
				fillImage.SetPixel(x, y, fillColor)
			Next
		Next

		Return fillImage
	End Function

	''' <summary>
	''' Unpacks a VB RGB integer, where red is the low byte and blue the high byte, then clamps
	''' alpha to 0..255. Example: RGB(119, 136, 153) = 10061943 gives blue 153 and a remainder of
	''' 34935, which splits into green 136 and red 119.
	''' </summary>
	Private Function GetColorFromInteger(ByVal InValue As Integer, Optional ByVal TransFactor As Integer = 255) As Color
		Dim value As Double = InValue
		Dim red, green As Integer
		Dim blue As Integer = CInt(Int(value / 256 / 256))
		Dim remainder As Double = value - blue * 256 * 256
		green = CInt(Int(remainder / 256))
		red = CInt(Int(remainder - green * 256))

		If TransFactor > 255 Then
			TransFactor = 255
		End If
		If TransFactor < 0 Then
			TransFactor = 0
		End If

		Return Color.FromArgb(TransFactor, red, green, blue)
	End Function

	''' <summary>
	''' Replaces the engine's text list with three labels, X, Y and Z in red, green and blue. Each
	''' is placed on its axis at 1.1 times AxesLength, with equal start and end points. The array
	''' has indices 0 to 3 and is filled from 1, matching DXNumberTexts of 3.
	''' </summary>
	Private Sub RenderGlobalAxesLabel()
		With System3D.Graphics
			.ClearDXTextData()

			Dim index As Integer = 3
			.DXNumberTexts = index
			.DXTextData = New ZENLELIX.ZenvoTia.DX11.Graphics.Graphics.strTextData(index) {}

			index = 1
			.DXTextData(index).a1 = "X"
			.DXTextData(index).color = ColorTranslator.ToWin32(Color.Red)
			.DXTextData(index).asize = CSng(AxesLabelHeight)
			.DXTextData(index).x1 = AxesLength * 1.1
			.DXTextData(index).y1 = 0
			.DXTextData(index).z1 = 0
			.DXTextData(index).x2 = AxesLength * 1.1
			.DXTextData(index).y2 = 0
			.DXTextData(index).z2 = 0
			.DXTextData(index).angle = 90
			.DXTextData(index).hAlign = 0
			.DXTextData(index).vAlign = 0

			index = 2
			.DXTextData(index).a1 = "Y"
			.DXTextData(index).color = ColorTranslator.ToWin32(Color.Green)
			.DXTextData(index).asize = CSng(AxesLabelHeight)
			.DXTextData(index).x1 = 0
			.DXTextData(index).y1 = AxesLength * 1.1
			.DXTextData(index).z1 = 0
			.DXTextData(index).x2 = 0
			.DXTextData(index).y2 = AxesLength * 1.1
			.DXTextData(index).z2 = 0
			.DXTextData(index).angle = 90
			.DXTextData(index).hAlign = 0
			.DXTextData(index).vAlign = 0

			index = 3
			.DXTextData(index).a1 = "Z"
			.DXTextData(index).color = ColorTranslator.ToWin32(Color.Blue)
			.DXTextData(index).asize = CSng(AxesLabelHeight)
			.DXTextData(index).x1 = 0
			.DXTextData(index).y1 = 0
			.DXTextData(index).z1 = AxesLength * 1.1
			.DXTextData(index).x2 = 0
			.DXTextData(index).y2 = 0
			.DXTextData(index).z2 = AxesLength * 1.1
			.DXTextData(index).angle = 90
			.DXTextData(index).hAlign = 0
			.DXTextData(index).vAlign = 0
		End With
	End Sub

	''' <summary>
	''' Loads the three global axes as one line list of three segments from the origin to AxesLength
	''' along X, Y and Z, colored red, green and blue. Vertices come in start/end pairs, and a blank
	''' 16 by 16 bitmap is passed as the texture argument.
	''' </summary>
	Private Sub RenderGlobalAxes()
		Dim graphics3D As ZENLELIX.ZenvoTia.DX11.Graphics.Graphics = System3D.Graphics
		Dim axes(5) As ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat

		'X axis
		axes(0) = New ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat
		With axes(0)
			.x = 0
			.y = 0
			.z = 0
			.clr = New SharpDX.Color4(1, 0, 0, 1)
		End With
		axes(1) = New ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat
		With axes(1)
			.x = CSng(AxesLength)
			.y = 0
			.z = 0
			.clr = New SharpDX.Color4(1, 0, 0, 1)
		End With

		'Y axis
		axes(2) = New ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat
		With axes(2)
			.x = 0
			.y = 0
			.z = 0
			.clr = New SharpDX.Color4(0, 1, 0, 1)
		End With
		axes(3) = New ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat
		With axes(3)
			.x = 0
			.y = CSng(AxesLength)
			.z = 0
			.clr = New SharpDX.Color4(0, 1, 0, 1)
		End With

		'Z axis
		axes(4) = New ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat
		With axes(4)
			.x = 0
			.y = 0
			.z = 0
			.clr = New SharpDX.Color4(0, 0, 1, 1)
		End With
		axes(5) = New ZENLELIX.ZenvoTia.DX11.Graphics.Lines.ModelFormat
		With axes(5)
			.x = 0
			.y = 0
			.z = CSng(AxesLength)
			.clr = New SharpDX.Color4(0, 0, 1, 1)
		End With

		graphics3D.InitializeLines(axes, New Bitmap(16, 16))
	End Sub

	''' <summary>
	''' Fits a perspective camera around the bounds. Angles arrive in degrees and are converted to
	''' radians. GetCameraDistance returns the eye distance and the projected window, and the window
	''' is then widened on one axis to the form's aspect ratio. Clip planes, zoom, focus and eye are
	''' derived from these values, with the eye at that distance from the bounds center, at the plan
	''' angle around Z and the elevation above the XY plane.
	''' </summary>
	Private Sub SetProjectionMatrixParameters(ByVal AperAngle As Double, ByVal PlanAngle As Double, ByVal ElevationAngle As Double,
											  ByVal MinX As Double, ByVal MaxX As Double,
											  ByVal MinY As Double, ByVal MaxY As Double,
											  ByVal MinZ As Double, ByVal MaxZ As Double,
											  ByVal CameraUpX As Double, ByVal CameraUpY As Double, ByVal CameraUpZ As Double)
		AperAngle *= Math.PI / 180
		PlanAngle *= Math.PI / 180
		ElevationAngle *= Math.PI / 180

		Dim WMinX, WMaxX, WMinY, WMaxY As Double
		Dim distance As Double = GetCameraDistance(WMinX, WMaxX, WMinY, WMaxY, MinX, MaxX, MinY, MaxY, MinZ, MaxZ, PlanAngle, ElevationAngle, AperAngle)
		Dim nearPlane, farPlane, zoom, focusX, focusY, focusZ, eyeX, eyeY, eyeZ As Double

		'Fit the window to the aspect ratio of the form
		If (WMaxX - WMinX) / Width > (WMaxY - WMinY) / Height Then
			Dim centerY As Double = (WMaxY + WMinY) / 2
			Dim extentY As Double = (WMaxX - WMinX) / Width * Height / 2
			WMaxY = centerY + extentY
			WMinY = centerY - extentY
		Else
			Dim centerX As Double = (WMaxX + WMinX) / 2
			Dim extentX As Double = (WMaxY - WMinY) / Height * Width / 2
			WMaxX = centerX + extentX
			WMinX = centerX - extentX
		End If

		' The near plane is at a tenth of the distance and the far plane at 100 times it. Zoom is
		' form pixels per window unit; for example, 800 pixels over a window 10 wide gives 80.
		nearPlane = distance / 10
		farPlane = distance * 100
		zoom = Width / (WMaxX - WMinX)

		focusX = (MaxX + MinX) / 2
		focusY = (MaxY + MinY) / 2
		focusZ = (MaxZ + MinZ) / 2
		' Spherical placement: with a plan angle of -35 degrees and an elevation of 45 degrees,
		' the eye lies cos45*cos(-35), cos45*sin(-35) and sin45 times the distance from the focus
		' in X, Y and Z.
		eyeX = focusX + distance * Math.Cos(ElevationAngle) * Math.Cos(PlanAngle)
		eyeY = focusY + distance * Math.Cos(ElevationAngle) * Math.Sin(PlanAngle)
		eyeZ = focusZ + distance * Math.Sin(ElevationAngle)

		System3D.SetScreenNear(CSng(nearPlane))
		System3D.SetScreendepth(CSng(farPlane))
		System3D.SetZoomFactor(CSng(zoom))
		System3D.OrthoView = 0
		System3D.SetPerspective(True)

		System3D.Graphics.InitializeCamera(CSng(eyeX), CSng(eyeY), CSng(eyeZ), CSng(focusX), CSng(focusY), CSng(focusZ))
		System3D.Graphics.Camera.UpX = CSng(CameraUpX)
		System3D.Graphics.Camera.UpY = CSng(CameraUpY)
		System3D.Graphics.Camera.UpZ = CSng(CameraUpZ)
		System3D.Graphics.Camera.Render()

		' The aperture is converted back to degrees before being passed to
		' InitializeProjectionMatrix together with the fitted window.
		AperAngle *= 180 / Math.PI
		System3D.InitializeProjectionMatrix(Me, WMinX, WMinY, WMaxX, WMaxY, AperAngle)
	End Sub

	''' <summary>
	''' Finds how far the eye must sit from the box center so all eight corners fit inside the
	''' aperture. The X and Y range of the corners after perspective projection is returned through
	''' the ByRef window arguments. Coordinates use 1-based arrays: index 1 for X, 2 for Y and 3 for
	''' Z.
	''' </summary>
	Private Function GetCameraDistance(ByRef WMinX As Double, ByRef WMaxX As Double, ByRef WMinY As Double, ByRef WMaxY As Double,
									   ByVal xMin As Double, ByVal xMax As Double,
									   ByVal yMin As Double, ByVal yMax As Double,
									   ByVal zMin As Double, ByVal zMax As Double,
									   ByVal PlanAngle As Double, ByVal ElevationAngle As Double, ByVal AperAngle As Double) As Double
		Dim maxCoord(3) As Double
		Dim minCoord(3) As Double
		Dim delta As Double
		Dim center(3) As Double

		maxCoord(1) = xMax
		minCoord(1) = xMin
		maxCoord(2) = yMax
		minCoord(2) = yMin
		maxCoord(3) = zMax
		minCoord(3) = zMin

		Dim viewX, viewY, viewZ, distance, cornerX, cornerY, cornerZ As Double
		' Declared with one element because GetViewDirection redimensions them to indices 0 to 3
		' and fills 1 to 3 with the view frame's X, Y and Z axes.
		Dim dirX(0) As Double
		Dim dirY(0) As Double
		Dim dirZ(0) As Double
		GetViewDirection(PlanAngle, ElevationAngle, dirX, dirY, dirZ)

		'Avoid flat boxes
		delta = Math.Abs(maxCoord(3) - minCoord(3)) * 0.05
		If delta = 0 Then
			delta = Math.Abs(maxCoord(2) - minCoord(2)) * 0.05
		End If
		If delta = 0 Then
			delta = Math.Abs(maxCoord(1) - minCoord(1)) * 0.05
		End If
		If delta = 0 Then
			delta = 1
		End If
		If Math.Abs(maxCoord(1) - minCoord(1)) < tol Then
			maxCoord(1) = maxCoord(1) + delta
			minCoord(1) = minCoord(1) - delta
		End If
		If Math.Abs(maxCoord(2) - minCoord(2)) < tol Then
			maxCoord(2) = maxCoord(2) + delta
			minCoord(2) = minCoord(2) - delta
		End If
		If Math.Abs(maxCoord(3) - minCoord(3)) < tol Then
			maxCoord(3) = maxCoord(3) + delta
			minCoord(3) = minCoord(3) - delta
		End If

		'Center the box
		For i As Integer = 1 To 3
			center(i) = (maxCoord(i) + minCoord(i)) / 2
			maxCoord(i) = maxCoord(i) - center(i)
			minCoord(i) = minCoord(i) - center(i)
		Next

		'Find the distance that shows all corners
		For ix As Integer = 1 To 2
			If ix = 2 Then
				cornerX = minCoord(1)
			Else
				cornerX = maxCoord(1)
			End If
			For iy As Integer = 1 To 2
				If iy = 2 Then
					cornerY = minCoord(2)
				Else
					cornerY = maxCoord(2)
				End If
				For iz As Integer = 1 To 2
					If iz = 2 Then
						cornerZ = minCoord(3)
					Else
						cornerZ = maxCoord(3)
					End If

					viewX = cornerX * dirX(1) + cornerY * dirX(2) + cornerZ * dirX(3)
					viewY = cornerX * dirY(1) + cornerY * dirY(2) + cornerZ * dirY(3)
					viewZ = cornerX * dirZ(1) + cornerY * dirZ(2) + cornerZ * dirZ(3)

					delta = viewZ + Math.Sqrt(viewX * viewX + viewY * viewY) / Math.Tan(AperAngle / 2)
					If distance < delta Then
						distance = delta
					End If
					' Keeps the eye at least 1 percent beyond the deepest corner, so no corner
					' lies at or behind it.
					If distance < 1.01F * viewZ Then
						distance = 1.01F * viewZ
					End If
				Next
			Next
		Next

		' Projects the eight corners of the unpadded bounds (indices 1 to 4 for the bottom face, 5
		' to 8 for the top) relative to the padded center. Each projected X and Y is multiplied by
		' distance / (distance - depth), the perspective divide.
		Dim boxX(8) As Double
		Dim boxY(8) As Double
		Dim boxZ(8) As Double
		Dim projX(8) As Double
		Dim projY(8) As Double
		Dim projZ(8) As Double
		Dim scale(8) As Double

		boxX(1) = xMin
		boxY(1) = yMin
		boxZ(1) = zMin
		boxX(2) = xMax
		boxY(2) = yMin
		boxZ(2) = zMin
		boxX(3) = xMax
		boxY(3) = yMax
		boxZ(3) = zMin
		boxX(4) = xMin
		boxY(4) = yMax
		boxZ(4) = zMin
		boxX(5) = xMin
		boxY(5) = yMin
		boxZ(5) = zMax
		boxX(6) = xMax
		boxY(6) = yMin
		boxZ(6) = zMax
		boxX(7) = xMax
		boxY(7) = yMax
		boxZ(7) = zMax
		boxX(8) = xMin
		boxY(8) = yMax
		boxZ(8) = zMax

		For i As Integer = 1 To 8
			SetPerspectiveCoor(center(1), center(2), center(3), dirX, dirY, dirZ, boxX(i), boxY(i), boxZ(i), projX(i), projY(i), projZ(i), scale(i))
			If distance > 0 Then
				' A corner within 0.00001 of the eye plane gets a very large fixed scale, so the
				' code neither divides by zero nor flips the sign.
				If distance - projZ(i) > 0.00001 Then
					scale(i) = distance / (distance - projZ(i))
				Else
					scale(i) = 99999.99999999999
				End If
				projX(i) = projX(i) * scale(i)
				projY(i) = projY(i) * scale(i)
			Else
				scale(i) = 1
			End If
		Next

		' The window is the min and max of projected X and Y over the eight corners, starting from
		' corner 1.
		WMinX = projX(1)
		WMaxX = projX(1)
		WMinY = projY(1)
		WMaxY = projY(1)
		For i As Integer = 2 To 8
			If projX(i) < WMinX Then
				WMinX = projX(i)
			End If
			If projX(i) > WMaxX Then
				WMaxX = projX(i)
			End If
			If projY(i) < WMinY Then
				WMinY = projY(i)
			End If
			If projY(i) > WMaxY Then
				WMaxY = projY(i)
			End If
		Next

		Return distance
	End Function

	''' <summary>
	''' Translates a point by the focus and expresses it in the view frame by dotting it with the
	''' three 1-based axis rows ct, st and ht; only xp, yp and zp are written.
	''' </summary>
	Private Sub SetPerspectiveCoor(ByVal xf As Double, ByVal yf As Double, ByVal zf As Double,
								   ByVal ct() As Double, ByVal st() As Double, ByVal ht() As Double,
								   ByRef x As Double, ByRef y As Double, ByRef z As Double,
								   ByRef xp As Double, ByRef yp As Double, ByRef zp As Double, ByRef H As Double)
		Dim dy As Double
		Dim dx As Double = x - xf
		dy = y - yf
		Dim dz As Double = z - zf

		xp = dx * ct(1) + dy * ct(2) + dz * ct(3)
		yp = dx * st(1) + dy * st(2) + dz * st(3)
		zp = dx * ht(1) + dy * ht(2) + dz * ht(3)
	End Sub

	''' <summary>
	''' Builds an orthonormal view frame. axisZ points from the target toward the eye at plan angle
	''' pa and elevation EA, and up is +Z, or -Z when cos EA is negative. axisX is up cross axisZ,
	''' then axisY and axisZ are recomputed so the three are mutually perpendicular. The rotation
	''' matrix is the identity, so CT, st and ht end up equal to axisX, axisY and axisZ.
	''' </summary>
	Public Sub GetViewDirection(ByRef pa As Double, ByRef EA As Double, ByRef CT() As Double, ByRef st() As Double, ByRef ht() As Double)
		Dim i, j As Integer
		Dim axisX(3), axisY(3), axisZ(3) As Double
		Dim rotation(3, 3) As Double

		ReDim CT(3)
		ReDim st(3)
		ReDim ht(3)

		axisZ(1) = Math.Cos(pa) * Math.Cos(EA)
		axisZ(2) = Math.Sin(pa) * Math.Cos(EA)
		axisZ(3) = Math.Sin(EA)

		axisY(1) = 0
		axisY(2) = 0
		axisY(3) = 1
		If Math.Cos(EA) < 0 Then
			axisY(3) = -1
		End If

		' When the view looks straight up or down, up and axisZ are parallel and the cross product
		' is degenerate. axisX then falls back to the horizontal direction perpendicular to the
		' plan angle.
		If Not CrossProduct(axisY, axisZ, axisX, tol) Then
			axisX(1) = -Math.Sin(pa)
			axisX(2) = Math.Cos(pa)
			axisX(3) = 0
		End If
		CrossProduct(axisZ, axisX, axisY, tol)
		CrossProduct(axisX, axisY, axisZ, tol)

		For i = 1 To 3
			For j = 1 To 3
				rotation(i, j) = 0
			Next
		Next
		rotation(1, 1) = 1
		rotation(2, 2) = 1
		rotation(3, 3) = 1

		For i = 1 To 3
			CT(i) = axisX(1) * rotation(i, 1) + axisX(2) * rotation(i, 2) + axisX(3) * rotation(i, 3)
			st(i) = axisY(1) * rotation(i, 1) + axisY(2) * rotation(i, 2) + axisY(3) * rotation(i, 3)
			ht(i) = axisZ(1) * rotation(i, 1) + axisZ(2) * rotation(i, 2) + axisZ(3) * rotation(i, 3)
		Next
	End Sub

	''' <summary>
	''' Writes A cross B into C using 1-based indices and normalizes it when its length is at least
	''' CPtol, returning True. Below the tolerance, C keeps the raw product and the result is False.
	''' </summary>
	Private Function CrossProduct(ByRef VectorA() As Double, ByRef VectorB() As Double, ByRef VectorC() As Double, ByRef CPtol As Double) As Boolean
		Dim isValid As Boolean = False

		VectorC(1) = VectorA(2) * VectorB(3) - VectorA(3) * VectorB(2)
		VectorC(2) = VectorA(3) * VectorB(1) - VectorA(1) * VectorB(3)
		VectorC(3) = VectorA(1) * VectorB(2) - VectorA(2) * VectorB(1)

		Dim length As Double = Math.Sqrt(VectorC(1) * VectorC(1) + VectorC(2) * VectorC(2) + VectorC(3) * VectorC(3))
		If Not (length < CPtol) Then
			VectorC(1) = VectorC(1) / length
			VectorC(2) = VectorC(2) / length
			VectorC(3) = VectorC(3) / length
			isValid = True
		End If

		Return isValid
	End Function

#End Region

#Region "3D Members Mouse "

	''' <summary>
	''' Set while Shift is held so that a middle-button drag rotates instead of panning; any key
	''' release clears it.
	''' </summary>
	Private ShiftKeyPressed As Boolean = False
	''' <summary>
	''' Mouse mode chosen by the Pan and Rotate toolbar buttons. The engine's own mode may differ
	''' during a middle-button drag and is set back to this one on mouse up.
	''' </summary>
	Private CurrentMouseMode As String = "DynamicRotation"

	Private Sub TemplatePropertiesForm_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
		If e.Shift AndAlso Not ShiftKeyPressed Then
			ShiftKeyPressed = True
		End If
	End Sub

	Private Sub TemplatePropertiesForm_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyUp
		ShiftKeyPressed = False
	End Sub

	''' <summary>
	''' Skips rendering only during an interactive resize drag; both the None and Ready states
	''' render.
	''' </summary>
	Private Sub picMain_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles picMain.Paint
		If mResizing <> ResizeState.Busy AndAlso System3D IsNot Nothing Then
			System3D.RenderFrame()
		End If
	End Sub

	Private Sub picMain_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles picMain.MouseDoubleClick
		If System3D IsNot Nothing Then
			System3D.FormMouseDoubleClick(sender, e)
			System3D.RenderFrame()
		End If
	End Sub

	Private Sub picMain_MouseWheel(ByVal sender As Object, ByVal e As MouseEventArgs) Handles picMain.MouseWheel
		If System3D IsNot Nothing Then
			System3D.FormMouseWheel(sender, e)
			System3D.RenderFrame()
		End If
	End Sub

	''' <summary>
	''' The middle button temporarily overrides the mode: Pan without Shift, DynamicRotation with
	''' Shift. Any other button restores the toolbar mode. The mode is set before FormMouseDown so
	''' the engine starts the drag in the right mode.
	''' </summary>
	Private Sub picMain_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles picMain.MouseDown
		If System3D IsNot Nothing Then
			If e.Button = Windows.Forms.MouseButtons.Middle AndAlso Not ShiftKeyPressed Then
				If Not System3D.CurrentMouseMode.Equals("Pan") Then
					System3D.CurrentMouseMode = "Pan"
				End If
			ElseIf e.Button = Windows.Forms.MouseButtons.Middle AndAlso ShiftKeyPressed Then
				If Not System3D.CurrentMouseMode.Equals("DynamicRotation") Then
					System3D.CurrentMouseMode = "DynamicRotation"
				End If
			ElseIf Not System3D.CurrentMouseMode.Equals(CurrentMouseMode) Then
				System3D.CurrentMouseMode = CurrentMouseMode
			End If

			System3D.FormMouseDown(sender, e)
			System3D.RenderFrame()
		End If
	End Sub

	Private Sub picMain_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles picMain.MouseMove
		If System3D IsNot Nothing Then
			System3D.FormMouseMove(sender, e)
			System3D.RenderFrame()
		End If
	End Sub

	''' <summary>
	''' Reads the mode from the toolbar check state and hands it back to the engine, ending any
	''' middle-button override, before forwarding the release.
	''' </summary>
	Private Sub picMain_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles picMain.MouseUp
		If ToolPan.Checked Then
			CurrentMouseMode = "Pan"
		ElseIf ToolRotate.Checked Then
			CurrentMouseMode = "DynamicRotation"
		End If

		If System3D IsNot Nothing Then
			If Not System3D.CurrentMouseMode.Equals(CurrentMouseMode) Then
				System3D.CurrentMouseMode = CurrentMouseMode
			End If

			System3D.FormMouseUp(sender, e)
			System3D.RenderFrame()
		End If
	End Sub

	''' <summary>
	''' A synthetic move with no buttons at the picture center, used to make the engine redraw
	''' without changing the view.
	''' </summary>
	Private Sub picMain_Refresh_Move()
		Dim args As New MouseEventArgs(Windows.Forms.MouseButtons.None, 0, CInt(picMain.Width / 2), CInt(picMain.Height / 2), 1)
		picMain_MouseMove(picMain, args)
	End Sub

	''' <summary>
	''' Sends wheel deltas of +1 then -1 at the center, so the zoom nets out while the engine
	''' renders twice; this refreshes the view after the form is shown or resized.
	''' </summary>
	Private Sub picMain_Refresh_Zoom()
		Dim args As New MouseEventArgs(Windows.Forms.MouseButtons.None, 0, CInt(picMain.Width / 2), CInt(picMain.Height / 2), 1)
		picMain_MouseWheel(picMain, args)
		args = New MouseEventArgs(Windows.Forms.MouseButtons.None, 0, CInt(picMain.Width / 2), CInt(picMain.Height / 2), -1)
		picMain_MouseWheel(picMain, args)
	End Sub

#End Region

#Region "3D Toolstrip"

	Private WithEvents ToolReset As ToolStripButton
	Private WithEvents ToolZoomIn As ToolStripButton
	Private WithEvents ToolZoomOut As ToolStripButton
	Private WithEvents ToolPan As ToolStripButton
	Private WithEvents ToolRotate As ToolStripButton
	Private WithEvents ToolExtrude As ToolStripButton
	Private WithEvents ToolColor As ToolStripButton

	''' <summary>
	''' Creates the 3D toolbar buttons in code. Rotate starts checked to match the initial
	''' DynamicRotation mode, and Extrude reflects and toggles the stored Extruded display option.
	''' This must run before the first model is shown, since a reset clicks ToolReset.
	''' </summary>
	Private Sub InitializeToolstrip3D()
		ToolReset = New ToolStripButton
		With ToolReset
			.DisplayStyle = ToolStripItemDisplayStyle.Image
			.Image = My.Resources.tsRestoreFullView20
			.ImageTransparentColor = Color.White
			.Name = "ToolReset"
			.Size = New Size(24, 24)
			.Text = "Restore Full View"
		End With

		ToolZoomIn = New ToolStripButton
		With ToolZoomIn
			.DisplayStyle = ToolStripItemDisplayStyle.Image
			.Image = My.Resources.tsZoomInOneStep20
			.ImageTransparentColor = Color.White
			.Name = "ToolZoomIn"
			.Size = New Size(24, 24)
			.Text = "Zoom-In One Step"
			.TextDirection = ToolStripTextDirection.Horizontal
			.ToolTipText = "Zoom-In One Step"
		End With

		ToolZoomOut = New ToolStripButton
		With ToolZoomOut
			.DisplayStyle = ToolStripItemDisplayStyle.Image
			.Image = My.Resources.tsZoomOutOneStep20
			.ImageTransparentColor = Color.White
			.Name = "ToolZoomOut"
			.Size = New Size(24, 24)
			.Text = "Zoom-Out One Step"
			.ToolTipText = "Zoom-Out One Step"
		End With

		ToolPan = New ToolStripButton
		With ToolPan
			.DisplayStyle = ToolStripItemDisplayStyle.Image
			.Image = My.Resources.msPan20
			.ImageTransparentColor = Color.White
			.Name = "ToolPan"
			.Size = New Size(24, 24)
			.Text = "Pan"
			.ToolTipText = "Pan"
			.Checked = False
		End With

		ToolRotate = New ToolStripButton
		With ToolRotate
			.DisplayStyle = ToolStripItemDisplayStyle.Image
			.Image = My.Resources.tsRotate3DView20
			.ImageTransparentColor = Color.White
			.Name = "ToolRotate"
			.Size = New Size(24, 24)
			.Text = "Rotate"
			.ToolTipText = "Rotate"
			.Checked = True
		End With

		ToolExtrude = New ToolStripButton
		With ToolExtrude
			.DisplayStyle = ToolStripItemDisplayStyle.Image
			.Image = My.Resources.msEditExtrude20
			.ImageTransparentColor = Color.White
			.Name = "ToolExtrude"
			.Size = New Size(24, 24)
			.Text = "Extrude"
			.ToolTipText = "Extrude"
			.Checked = xApp.DisplayOptions.Extruded
			.CheckOnClick = True
		End With

		ToolColor = New ToolStripButton
		With ToolColor
			.DisplayStyle = ToolStripItemDisplayStyle.Image
			.Image = My.Resources.msOptionsGraphicsColors20
			.ImageTransparentColor = Color.White
			.Name = "ToolColor"
			.Size = New Size(24, 24)
			.Text = "Color"
			.ToolTipText = "Color"
		End With

		tsMain.Items.AddRange(New ToolStripItem() {ToolReset, ToolZoomIn, ToolZoomOut, ToolPan,
												   New ToolStripSeparator,
												   ToolRotate,
												   New ToolStripSeparator,
												   ToolExtrude,
												   New ToolStripSeparator,
												   ToolColor})
	End Sub

	''' <summary>
	''' Sends a synthetic left double-click to the engine, then re-clicks the active mode button so
	''' the check marks match CurrentMouseMode.
	''' </summary>
	Private Sub ToolReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolReset.Click
		Dim args As New MouseEventArgs(Windows.Forms.MouseButtons.Left, 0, 0, 0, 0)
		picMain_MouseDoubleClick(picMain, args)

		If String.Equals(CurrentMouseMode, "Pan") Then
			ToolPan.PerformClick()
		ElseIf String.Equals(CurrentMouseMode, "DynamicRotation") Then
			ToolRotate.PerformClick()
		End If
	End Sub

	''' <summary>
	''' One zoom step is a wheel event with delta +1 at the picture center; Zoom Out uses -1.
	''' </summary>
	Private Sub ToolZoomIn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolZoomIn.Click
		Dim args As New MouseEventArgs(Windows.Forms.MouseButtons.None, 0, CInt(picMain.Width / 2), CInt(picMain.Height / 2), 1)
		picMain_MouseWheel(picMain, args)
	End Sub

	Private Sub ToolZoomOut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolZoomOut.Click
		Dim args As New MouseEventArgs(Windows.Forms.MouseButtons.None, 0, CInt(picMain.Width / 2), CInt(picMain.Height / 2), -1)
		picMain_MouseWheel(picMain, args)
	End Sub

	''' <summary>
	''' Pan and Rotate act as a pair of radio buttons; the new mode reaches the engine on the next
	''' mouse down or up.
	''' </summary>
	Private Sub ToolPan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolPan.Click
		CurrentMouseMode = "Pan"
		ToolPan.Checked = True
		ToolRotate.Checked = False
	End Sub

	Private Sub ToolRotate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolRotate.Click
		CurrentMouseMode = "DynamicRotation"
		ToolPan.Checked = False
		ToolRotate.Checked = True
	End Sub

	''' <summary>
	''' CheckOnClick has already toggled Checked when Click fires, so the new state is copied to the
	''' display options and the scene is rebuilt with the camera kept.
	''' </summary>
	Private Sub ToolExtrude_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolExtrude.Click
		xApp.DisplayOptions.Extruded = ToolExtrude.Checked
		Call UpdateModel3DView(False)
	End Sub

	''' <summary>
	''' The color dialog edits a clone, so Cancel leaves the current options untouched; the scene is
	''' rebuilt with the kept camera either way.
	''' </summary>
	Private Sub ToolColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolColor.Click
		Dim colorForm As New MatColor
		colorForm.DisplayOptions = xApp.DisplayOptions.Clone()
		colorForm.Template = BridgePierData.PierFrameType
		If colorForm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
			xApp.DisplayOptions = colorForm.DisplayOptions
		End If
		colorForm.Dispose()
		colorForm = Nothing

		Call UpdateModel3DView(False)
	End Sub

#End Region

#Region "2D Members"

	''' <summary>
	''' GDI viewer that draws the template's 2D graphic model in piMain.
	''' </summary>
	Private Viewer As ZENLELIX.NAUtil.Gr2D.cGraphicViewerGDI

	Private WithEvents ParamsToolRubbeZoom As ToolStripButton
	Private WithEvents ParamsToolReset As ToolStripButton
	Private WithEvents ParamsToolZoomPrev As ToolStripButton
	Private WithEvents ParamsToolZoomIn As ToolStripButton
	Private WithEvents ParamsToolZoomOut As ToolStripButton
	Private WithEvents ParamsToolPan As ToolStripButton
	Private WithEvents ParamsToolFloatWindow As ToolStripButton
	Private WithEvents ParametricDefinitionsForm As ParametricDefinitionsForm

	''' <summary>
	''' Creates the 2D toolbar; each button maps directly onto a viewer mode, zoom call or the
	''' expanded window below.
	''' </summary>
	Private Sub InitializeToolstrip2D()
		ParamsToolRubbeZoom = New ToolStripButton
		With ParamsToolRubbeZoom
			.DisplayStyle = ToolStripItemDisplayStyle.Image
			.Image = My.Resources.msViewRubberBandZoom20
			.ImageTransparentColor = Color.White
			.Size = New Size(24, 24)
			.Name = "ParamsToolRubbeZoom"
			.Text = "Rubber Band Zoom"
			.ToolTipText = "Rubber Band Zoom"
		End With

		ParamsToolReset = New ToolStripButton
		With ParamsToolReset
			.DisplayStyle = ToolStripItemDisplayStyle.Image
			.Image = My.Resources.tsRestoreFullView20
			.ImageTransparentColor = Color.White
			.Size = New Size(24, 24)
			.Name = "ParamsToolReset"
			.Text = "Restore Full View"
			.ToolTipText = "Restore Full View"
		End With

		ParamsToolZoomPrev = New ToolStripButton
		With ParamsToolZoomPrev
			.DisplayStyle = ToolStripItemDisplayStyle.Image
			.Image = My.Resources.msViewPreviousZoom20
			.ImageTransparentColor = Color.White
			.Size = New Size(24, 24)
			.Name = "ParamsToolZoomPrev"
			.Text = "Previous Zoom"
			.ToolTipText = "Zoom-In One Step"
		End With

		ParamsToolZoomIn = New ToolStripButton
		With ParamsToolZoomIn
			.DisplayStyle = ToolStripItemDisplayStyle.Image
			.Image = My.Resources.tsZoomInOneStep20
			.ImageTransparentColor = Color.White
			.Size = New Size(24, 24)
			.Text = "Zoom-In One Step"
			.Name = "ParamsToolZoomIn"
			.ToolTipText = "Zoom-In One Step"
		End With

		ParamsToolZoomOut = New ToolStripButton
		With ParamsToolZoomOut
			.DisplayStyle = ToolStripItemDisplayStyle.Image
			.Image = My.Resources.tsZoomOutOneStep20
			.ImageTransparentColor = Color.White
			.Size = New Size(24, 24)
			.Name = "ParamsToolZoomOut"
			.Text = "Zoom-Out One Step"
			.ToolTipText = "Zoom-Out One Step"
		End With

		ParamsToolPan = New ToolStripButton
		With ParamsToolPan
			.DisplayStyle = ToolStripItemDisplayStyle.Image
			.Image = My.Resources.msPan20
			.ImageTransparentColor = Color.White
			.Size = New Size(24, 24)
			.Name = "ParamsToolPan"
			.Text = "Pan"
			.ToolTipText = "Pan"
		End With

		ParamsToolFloatWindow = New ToolStripButton
		With ParamsToolFloatWindow
			.DisplayStyle = ToolStripItemDisplayStyle.Image
			.Image = My.Resources.msExpand
			.ImageTransparentColor = Color.White
			.Name = "ParamsToolFloatWindow"
			.Size = New Size(24, 24)
			.Text = "Expand Window"
			.ToolTipText = "Expand Window"
		End With

		tsParams.Items.AddRange(New ToolStripItem() {ParamsToolRubbeZoom, ParamsToolReset, ParamsToolZoomPrev,
													 ParamsToolZoomIn, ParamsToolZoomOut, ParamsToolPan,
													 New ToolStripSeparator,
													 ParamsToolFloatWindow})
	End Sub

	Private Sub ParamsToolRubbeZoom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ParamsToolRubbeZoom.Click
		Viewer.DrawMode = ZENLELIX.NAUtil.Gr2D.GrViewerModes.RubberBandZoom
	End Sub

	Private Sub ParamsToolZoomPrev_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ParamsToolZoomPrev.Click
		Viewer.ZoomPrevious()
	End Sub

	Private Sub ParamsToolReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ParamsToolReset.Click
		Viewer.ResetView(True)
	End Sub

	''' <summary>
	''' Each click zooms in by a step factor of 0.1; Zoom Out uses the same factor.
	''' </summary>
	Private Sub ParamsToolZoomIn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ParamsToolZoomIn.Click
		Viewer.ZoomIn(0.1)
	End Sub

	Private Sub ParamsToolZoomOut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ParamsToolZoomOut.Click
		Viewer.ZoomOut(0.1)
	End Sub

	Private Sub ParamsToolPan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ParamsToolPan.Click
		Viewer.DrawMode = ZENLELIX.NAUtil.Gr2D.GrViewerModes.Pan
	End Sub

	''' <summary>
	''' Opens an 800-pixel-high, 1280-pixel-wide modal window with the template's graphic model
	''' built with True. The field is set only while the dialog is open, so DrawSelectedSubProps can
	''' push updates to it.
	''' </summary>
	Private Sub ParamsToolFloatWindow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ParamsToolFloatWindow.Click
		If BridgePierData IsNot Nothing AndAlso
		   BridgePierData.SubPropertyObject() IsNot Nothing Then
			Me.ParametricDefinitionsForm = New ParametricDefinitionsForm
			With Me.ParametricDefinitionsForm
				.Width = 1280
				.Height = 800
				.SetGraphicModel(BridgePierData.Name, BridgePierData.SubPropertyObject().GetGrapicModel(True))
				.ShowDialog(Me)
			End With
			Me.ParametricDefinitionsForm.Dispose()
			Me.ParametricDefinitionsForm = Nothing
		End If
	End Sub

	''' <summary>
	''' Attaches the viewer to piMain with grid, selection and moving turned off, and registers two
	''' cursors: index 0 for rubber-band zoom and 1 for pan.
	''' </summary>
	Private Sub InitializeView2D()
		'Create viewer

		Viewer = New ZENLELIX.NAUtil.Gr2D.cGraphicViewerGDI(piMain)

		'Set properties
		Viewer.ShowGrid = False
		Viewer.AllowSelect = False
		Viewer.AllowMove = False

		'Create the custom cursors
		Dim myZoomImage As Bitmap = My.Resources.msViewRubberBandZoom20
		Dim myPanImage As Bitmap = My.Resources.msPan20
		Dim myZoomCursor As New ZENLELIX.ZenvoTia.cZenleLixCursor
		Dim myPanCursor As New ZENLELIX.ZenvoTia.cZenleLixCursor
		' ReDim to 2 gives three slots; only 0 and 1 are filled.
		ReDim Viewer.CustomCursors(2)
		Viewer.CustomCursors(0) = myZoomCursor.CreateCursor(myZoomImage, Nothing, New Point(0, 0), False)
		Viewer.CustomCursors(1) = myPanCursor.CreateCursor(myPanImage, Nothing, New Point(0, 0), False)

		'Set the double buffered affect of the form to overcome slow drawing when doing a bottom-up drawing
		Me.DoubleBuffered = True

	End Sub

	''' <summary>
	''' Shows the template's graphic model in a unit projected box with 10 percent margins, or an
	''' empty model when there is no template. The same model is passed to the expanded window if
	''' one is open, with an empty name.
	''' </summary>
	Private Sub DrawSelectedSubProps()
		Dim myGR = New ZENLELIX.NAUtil.Gr2D.cGraphicModel
		Dim myGRName As String = ""

		If BridgePierData IsNot Nothing AndAlso
                         BridgePierData.SubPropertyObject() IsNot Nothing Then
			myGR = BridgePierData.SubPropertyObject().GetGrapicModel(False)
		End If

		With Viewer
			.GraphicModel = myGR
			.GraphicModel.ProjectedBounds = New ZENLELIX.NAUtil.Gr2D.sBounds2D(0, 0, 1, 1)
			.SetMargins(0.1, 0.1, 0.1, 0.1)
			.ResetView(True)
		End With

		If ParametricDefinitionsForm IsNot Nothing Then
			ParametricDefinitionsForm.SetGraphicModel(myGRName, myGR)
		End If
	End Sub

	''' <summary>
	''' Shows the template's prebuilt picture centered in piMain; BridgePierData and its
	''' SubPropertyObject must both be set.
	''' </summary>
	Private Sub ShowSelectedSubPropsImage()
		With piMain
			.BackgroundImage = BridgePierData.SubPropertyObject().GetGrapicImage(False)
			.BackgroundImageLayout = ImageLayout.Center
		End With
	End Sub

#End Region

#Region "Form Member"

	'The Model associate to via class Templates Selection
	Public ZenleLixCallback As iCallback
	''' <summary>
	''' Passed on to the template picker at load and to GetModelForSAP when SapModel is rebuilt.
	''' </summary>
	Public ZenleLixSapModel As BelvoTec.cSapModel
	''' <summary>
	''' Template being edited; Nothing means a template is to be chosen when the form loads.
	''' </summary>
	Public BridgePierData As BridgePierFrame
	''' <summary>
	''' Regenerated from BridgePierData by UpdateModel3DView; its frames and areas feed the
	''' wireframe view.
	''' </summary>
	Public SapModel As cSapModel
	Public EnableChanges As Boolean = True

	''' <summary>
	''' None until the form is shown, Ready afterwards and Busy during a drag resize. Paint is
	''' skipped only while Busy, and SizeChanged refreshes only when Ready.
	''' </summary>
	Private Enum ResizeState
		None = 0
		Ready = 1
		Busy = 2
	End Enum
	Private mResizing As ResizeState = 0

	''' <summary>
	''' Order matters: the toolbar must exist before ShowSelectedModel, because a reset clicks
	''' ToolReset, and the render system and world must be ready before geometry is loaded. Without
	''' a template the picker runs, and if it is cancelled or returns no model the form closes at
	''' once. Either path sets the title and help topic from the template type and shows the model.
	''' </summary>
	Private Sub Me_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
	 Handles Me.Load
		'Create the ribbon-typre toobar
		Call InitializeToolstrip3D()

		'Initialize own object
		Call InitializeView3DSystem()
		Call InitializeView3DWorld()

		'Provide a selection of the template to be applied
		'this probaly will mean a cancel in the prior font form
		If BridgePierData Is Nothing Then
			Dim AddNewFrame As Boolean
			AddNewFrame = False
			Dim myForm As New TemplatesSelectionForm
			With myForm
				.ZenleLixSapModel = ZenleLixSapModel
				.ZenleLixCallback = ZenleLixCallback
				If .ShowDialog = Windows.Forms.DialogResult.OK AndAlso
							   Not .Item Is Nothing Then
					If Not .Item.Model Is Nothing Then
						AddNewFrame = True
						'Create a new porperty by template
						BridgePierData = .Item.Model

						' and set the proper title and help in current form constructor
						Select Case BridgePierData.PierFrameType
							Case Templates.IsolatedFooting
								Me.Text = "Isolated Footing Foundation Property"
								HelpConnection.SetHelp(Me, HelpProvider1, 906, 1203)
							Case Templates.CombinedFooting
								Me.Text = "Combined Footing Foundation Property"
								HelpConnection.SetHelp(Me, HelpProvider1, 912, 1206)
							Case Templates.PileCap, Templates.PileBatter
								Me.Text = "Pile Group Foundation Property"
								HelpConnection.SetHelp(Me, HelpProvider1, 908, 1204)
							Case Templates.PilePier
								Me.Text = "Pile Pier Foundation Property"
								HelpConnection.SetHelp(Me, HelpProvider1, 910, 1205)
							Case Templates.Shaft
								Me.Text = "Pile Shaft Foundation Property"
								HelpConnection.SetHelp(Me, HelpProvider1, 918, 1207)
						End Select

						'Update the model
						Call ShowSelectedModel()
					End If
				End If
			End With
			myForm.Dispose()
			myForm = Nothing

			'Prevent to work with a default empty case 
			If Not AddNewFrame Then
				Me.Close()
				Exit Sub
			End If

		Else

			' and set the proper title and help in current form constructor
			Select Case BridgePierData.PierFrameType
				Case Templates.IsolatedFooting
					Me.Text = "Isolated Footing Foundation Property"
					HelpConnection.SetHelp(Me, HelpProvider1, 906, 1203)
				Case Templates.CombinedFooting
					Me.Text = "Combined Footing Foundation Property"
					HelpConnection.SetHelp(Me, HelpProvider1, 912, 1206)
				Case Templates.PileCap, Templates.PileBatter
					Me.Text = "Pile Group Foundation Property"
					HelpConnection.SetHelp(Me, HelpProvider1, 908, 1204)
				Case Templates.PilePier
					Me.Text = "Pile Pier Foundation Property"
					HelpConnection.SetHelp(Me, HelpProvider1, 910, 1205)
				Case Templates.Shaft
					Me.Text = "Pile Shaft Foundation Property" 
					HelpConnection.SetHelp(Me, HelpProvider1, 918, 1207)
			End Select

			Call ShowSelectedModel()

		End If 'Show model

	End Sub

	''' <summary>
	''' Marks the form ready for resize handling and forces a redraw now that the picture box is
	''' visible.
	''' </summary>
	Private Sub Me_Shown(ByVal sender As Object, _
						 ByVal e As System.EventArgs) Handles Me.Shown
		mResizing = ResizeState.Ready
		Call picMain_Refresh_Zoom()
	End Sub

	Private Sub Me_ResizeBegin(ByVal sender As Object, _
							   ByVal e As System.EventArgs) _
			   Handles Me.ResizeBegin
		' Busy suppresses painting for the whole drag; ResizeEnd re-enables it and redraws once.
		mResizing = ResizeState.Busy
	End Sub

	Private Sub Me_ResizeEnd(ByVal sender As Object, _
							 ByVal e As System.EventArgs) _
			 Handles Me.ResizeEnd
		mResizing = ResizeState.Ready
		Call picMain_Refresh_Zoom()
	End Sub

	Private Sub Me_SizeChanged(ByVal sender As Object, _
						   ByVal e As System.EventArgs) _
		   Handles Me.SizeChanged
		' Handles size changes made without a drag, such as maximizing; during a drag the state is
		' Busy and nothing happens here.
		If mResizing = ResizeState.Ready Then
			Call picMain_Refresh_Zoom()
		End If
	End Sub

	''' <summary>
	''' Replaces the current template with one chosen from the picker, asking for confirmation when
	''' a template already exists. OK in the message box proceeds and Cancel keeps the current
	''' model. The title, help and both views are then updated.
	''' </summary>
	Private Sub tsTemplate_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
		Handles tsTemplate.Click

		Dim doItTemplate As Boolean

		Dim myForm As New TemplatesSelectionForm
		If myForm.ShowDialog = Windows.Forms.DialogResult.OK AndAlso
			               Not myForm.Item Is Nothing Then
			If Not myForm.Item.Model Is Nothing Then
				doItTemplate = True
				If BridgePierData IsNot Nothing Then
					If MessageBox.Show( _
					 "The current model will be updated with default values from selected template. Are you sure you want to continue?", _
					 "Update Model", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.Cancel Then
						doItTemplate = False
					End If
				End If

				If doItTemplate Then
					BridgePierData = myForm.Item.Model
					Select Case BridgePierData.PierFrameType
						Case Templates.IsolatedFooting
							Me.Text = "Isolated Footing Foundation Property"
							HelpConnection.SetHelp(Me, HelpProvider1, 906, 1203)
						Case Templates.CombinedFooting
							Me.Text = "Combined Footing Foundation Property"
							HelpConnection.SetHelp(Me, HelpProvider1, 912, 1206)
						Case Templates.PileCap, Templates.PileBatter
							Me.Text = "Pile Group Foundation Property"
							HelpConnection.SetHelp(Me, HelpProvider1, 908, 1204)
						Case Templates.PilePier
							Me.Text = "Pile Pier Foundation Property"
							HelpConnection.SetHelp(Me, HelpProvider1, 910, 1205)
						Case Templates.Shaft
							Me.Text = "Pile Shaft Foundation Property"
							HelpConnection.SetHelp(Me, HelpProvider1, 918, 1207)
					End Select
					Call ShowSelectedModel()
				End If

			End If
		End If
		myForm.Dispose()
		myForm = Nothing
	End Sub

	''' <summary>
	''' Refreshes everything for a newly set template: the toolbar title, the 3D view with a camera
	''' reset, and the property grid with its picture.
	''' </summary>
	Private Sub ShowSelectedModel()

		'Set Title
		tsTemplate.Text = BridgePierData.Name

		' Show the model 3D and set the view
		Call UpdateModel3DView(True)

		'Show the model for 2D composion
		Call UpdateModel2DViewAndGrid()

	End Sub

	''' <summary>
	''' Rebuilds SapModel from the template with the current mesh options, then rebuilds the scene;
	''' without the argument the current camera is kept.
	''' </summary>
	Private Sub UpdateModel3DView(Optional ByVal resetEyeFocus As Boolean = False)
		SapModel = BridgePierData.GetModelForSAP(xApp.DisplayOptions.MeshOptions, ZenleLixSapModel, False)
		Call InitializeView3DViewFromModel(resetEyeFocus)
	End Sub

	Private Sub UpdateModel2DViewAndGrid()
		' Show the properties 2D
		pgMain.SelectedObject = BridgePierData.SubPropertyObject()

		' Show the picture of the model
		Call ShowSelectedSubPropsImage()
	End Sub

	''' <summary>
	''' Only templates whose type is a subclass of BridgePierFrame are pushed back, since
	''' IsSubclassOf is False for BridgePierFrame itself. The template then updates its main objects
	''' from the edited properties, and the 3D view is rebuilt with the camera kept.
	''' </summary>
	Private Sub pgMain_PropertyValueChanged(ByVal s As Object,
											ByVal e As PropertyValueChangedEventArgs) _
		Handles pgMain.PropertyValueChanged
		Dim myObject As Object
		myObject = BridgePierData
		If myObject.GetType.IsSubclassOf(GetType(BridgePierFrame)) Then
			Dim myModel As BridgePierFrame
			myModel = TryCast(myObject, BridgePierFrame)
			If Not myModel Is Nothing Then
				myModel.UpdateMainObjectsFromProperties()
				Call UpdateModel3DView()
			End If
		End If

		' Refresh the grid keeping the selected item
		Dim myGridItem As GridItem
		' The selected grid item is captured before Refresh and put back afterwards, so the user's
		' place in the grid is kept.
		myGridItem = pgMain.SelectedGridItem
		pgMain.Refresh()
		pgMain.SelectedGridItem = myGridItem
	End Sub

	Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
		' DialogResult is set before Close so the caller can tell OK from Cancel.
		Me.DialogResult = Windows.Forms.DialogResult.OK
		Me.Close()
	End Sub

	Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
		Me.DialogResult = Windows.Forms.DialogResult.Cancel
		Me.Close()
	End Sub

#End Region

End Class
