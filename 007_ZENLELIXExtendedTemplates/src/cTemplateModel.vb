' Gathers a set of template components and turns the live ones into display geometry or an
' analysis model. Every pass walks Components and skips any item whose Alive flag is false.
' UpdateComponentMesh rebuilds each component's mesh, and GetFinalMesh and GetSAPModel then read
' it through GetGeometricMesh. GetSAPModel reads Transformation and the two AutoAdd flags, turns
' area entities into areas with section properties, and adds constraints where component ends
' meet.
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil
Imports ZENLELIX.NAUtil.Gr3D
Public Class cTemplateModel
#Region "***** Member Variables *****"
	''' <summary>
	''' Shared by every method below; each pass casts items to cModelNamed to read Alive, so an item
	''' not derived from it makes the cast throw.
	''' </summary>
	Private _Components As New cTemplateComponents
	Private _DisplaySettings As Gr3D.cDisplaySettings
	''' <summary>
	''' Applied only in GetSAPModel, to both areas and constraints; the display methods return
	''' untransformed geometry.
	''' </summary>
	Private _Transformation As New cObjectTransformation
	''' <summary>
	''' Restraints and GridLines are only stored here; no method in this class reads them.
	''' </summary>
	Private _Restraints As Boolean
	Private _GridLines As Boolean
	''' <summary>
	''' Read by GetSAPModel: chooses per-thickness area properties or one shared property.
	''' </summary>
	Private _AutoAddAreaSections As Boolean
	''' <summary>
	''' Read by GetSAPModel: found constraints are added to the model only when this is True.
	''' </summary>
	Private _AutoAddConstraints As Boolean

	Protected myCurrentMouseX As Double = 0
	Protected myCurrentMouseY As Double = 0
#End Region
#Region "***** Properties *****"
	Public Property Components() As cTemplateComponents
		Get
			Return _Components
		End Get
		Set(inValue As cTemplateComponents)
			_Components = inValue
		End Set
	End Property

	Public Property DisplaySettings() As Gr3D.cDisplaySettings
		Get
			Return _DisplaySettings
		End Get
		Set(inValue As Gr3D.cDisplaySettings)
			_DisplaySettings = inValue
		End Set
	End Property

	Public Property Transformation() As cObjectTransformation
		Get
			Return _Transformation
		End Get
		Set(inValue As cObjectTransformation)
			_Transformation = inValue
		End Set
	End Property

	Public Property Restraints() As Boolean
		Get
			Return _Restraints
		End Get
		Set(inValue As Boolean)
			_Restraints = inValue
		End Set
	End Property

	Public Property GridLines() As Boolean
		Get
			Return _GridLines
		End Get
		Set(inValue As Boolean)
			_GridLines = inValue
		End Set
	End Property

	Public Property AutoAddAreaSections() As Boolean
		Get
			Return _AutoAddAreaSections
		End Get
		Set(inValue As Boolean)
			_AutoAddAreaSections = inValue
		End Set
	End Property

	Public Property AutoAddConstraints() As Boolean
		Get
			Return _AutoAddConstraints
		End Get
		Set(inValue As Boolean)
			_AutoAddConstraints = inValue
		End Set
	End Property

#End Region
#Region "***** Constructors *****"
	Public Sub New()
		MyBase.New()
	End Sub

#End Region
#Region "***** Methods *****"
	Public Sub AddComponent(ByVal inObj As cTemplateComponent)
		Components.Add(inObj)
	End Sub
	''' <summary>
	''' Rebuilds the mesh that GetFinalMesh and GetSAPModel later fetch with GetGeometricMesh.
	''' </summary>
	Public Sub UpdateComponentMesh()
		For i As Integer = 0 To Components.Count - 1

			If CType(Components.Item(i), ZENLELIX.ZenvoTia.cModelNamed).Alive = True Then
				Components.Item(i).UpdateGeometricMesh()
			End If

		Next
	End Sub
	Public Function ComputeBounds() As ZENLELIX.NAUtil.Gr3D.sBounds3D
		' The same bounds value is handed to each live component's UpdateBounds so the result
		' builds up across components; with no live components the initial value is returned.
		Dim xBNDS As New Gr3D.sBounds3D(0)

		For i As Integer = 0 To Components.Count - 1

			If CType(Components.Item(i), ZENLELIX.ZenvoTia.cModelNamed).Alive = True Then
				Components(i).UpdateBounds(xBNDS)
			End If

		Next


		Return xBNDS

	End Function

	Public Function GetModelTriangles(ByVal inDispSetting As cDisplaySettingsPiping) As Gr3D.cGMEntities
		Dim xSCN As New Gr3D.cGMEntities

		For i As Integer = 0 To Components.Count - 1

			If CType(Components.Item(i), ZENLELIX.ZenvoTia.cModelNamed).Alive = True Then
				' A component returning Nothing adds nothing, and Nothing entries inside its
				' collection are skipped.
				Dim xMdl As Gr3D.cGMEntities = Components.Item(i).GetModelTriangles(inDispSetting)
				If Not xMdl Is Nothing Then
					For j As Integer = 0 To xMdl.Count
						If Not xMdl(j) Is Nothing Then
							xSCN.Add(xMdl(j))
						End If
					Next
				End If
			End If
		Next


		Return xSCN
	End Function
	Public Function GetModelLines(ByVal inDispSetting As cDisplaySettingsPiping) As Gr3D.cGMEntities
		Dim xSCN As New Gr3D.cGMEntities

		For i As Integer = 0 To Components.Count - 1
			If CType(Components.Item(i), ZENLELIX.ZenvoTia.cModelNamed).Alive = True Then
				Dim xMdl As Gr3D.cGMEntities = Components.Item(i).GetModelLines(inDispSetting)
				If Not xMdl Is Nothing Then
					For j As Integer = 0 To xMdl.Count
						If Not xMdl(j) Is Nothing Then xSCN.Add(xMdl(j))
					Next
				End If
			End If
		Next
		Return xSCN
	End Function

	Public Function GetFinalMesh() As Gr3D.cGMEntities
		Dim xMesh As New Gr3D.cGMEntities

		For i As Integer = 0 To Components.Count - 1
			If CType(Components.Item(i), ZENLELIX.ZenvoTia.cModelNamed).Alive = True Then
				' Each live component's mesh is added as returned, without filtering its entities.
				xMesh.Add(Components.Item(i).GetGeometricMesh)
			End If
		Next

		Return xMesh

	End Function


	''' <summary>
	''' Builds areas from every Alive component's area entities, then assigns sections, then finds
	''' end-to-end constraints.
	''' </summary>
	Public Function GetSAPModel() As cSapModel
		Dim xScn As New cSapModel

		For i As Integer = 0 To Components.Count - 1
			Dim xGM As cGMEntities = Components(i).GetGeometricMesh
			' The mesh is fetched before the Alive test, but a component contributes only when
			' both checks pass.
			If Not xGM Is Nothing AndAlso CType(Components(i), ZENLELIX.ZenvoTia.cModelNamed).Alive = True Then
				' Only area entities become analysis areas; other entity types in the mesh are
				' ignored.
				Dim xSub As cGMEntities = xGM.GetEntities(eGeomEntityTypes.AreaEntity)

				' Order is all mirrors, then scale, then rotations about X, Y and Z (a zero angle
				' is skipped), then the move; the constraint loop below repeats this order so
				' constraint points stay aligned with the areas.
				If Transformation.MirrorXY = True Then
					xSub.MirrorAboutAxis(eMirrorPlaneTypes.XYPlane, True)
				End If
				If Transformation.MirrorXZ = True Then
					xSub.MirrorAboutAxis(eMirrorPlaneTypes.XZPlane, True)
				End If
				If Transformation.MirrorYZ = True Then
					xSub.MirrorAboutAxis(eMirrorPlaneTypes.YZPlane, True)
				End If

				xSub.Scale(Transformation.Sx, Transformation.Sy, Transformation.Sz)
				If Transformation.Rx <> 0 Then xSub.Rotate(eAxisDirections.X, Transformation.Rx)
				If Transformation.Ry <> 0 Then xSub.Rotate(eAxisDirections.Y, Transformation.Ry)
				If Transformation.Rz <> 0 Then xSub.Rotate(eAxisDirections.Z, Transformation.Rz)
				xSub.Move(Transformation.Dx, Transformation.Dy, Transformation.Dz)

				If xSub.Count > 0 Then
					For j As Integer = 1 To xSub.Count
						Dim xAr As cGMPolygon = CType(xSub(j), cGMPolygon)
						' The polygon's thickness fills both thickness arguments, with fixed
						' material "4000Psi", 0 and a thin-shell type.
						Dim xSAPAr As New cSapArea(xAr.IDName, xAr.Points, xAr.Thickness, xAr.Thickness, "4000Psi", 0, eShellTypes.ShellThin)

						xScn.Areas.Add(xSAPAr)

					Next

				End If

			End If

		Next

		' When True, each area gets whatever property AddToAreaProps returns for its own
		' thickness; otherwise every area shares one property named "Asec" built with thickness 1.
		If AutoAddAreaSections = True Then
			For [iS] As Integer = 0 To xScn.Areas.Count - 1
				xScn.Areas([iS]).AreaProp = xScn.AddToAreaProps(New cSAPAreaProp(xScn.Areas([iS]).Thickness, "A992Fy50"))
			Next
		Else

			Dim xAP As New cSAPAreaProp(1, "A992Fy50")
			xAP.Name = "Asec"
			xScn.AreaProps.Add(xAP)
			For [iS] As Integer = 0 To xScn.Areas.Count - 1
				xScn.Areas([iS]).AreaProp = xAP
			Next
		End If


		' The match distance scales with the application's length factor, e.g. a factor of 1 gives
		' 0.1 and a factor of 12 gives 1.2.
		Dim xTOL As Double = 0.1 * xApp.ApproxLFactor

		' Starting j at i+1 visits each unordered pair of live components once, e.g. 3 components
		' give pairs (0,1), (0,2) and (1,2).
		For i As Integer = 0 To Components.Count - 1
			If CType(Components(i), ZENLELIX.ZenvoTia.cModelNamed).Alive = True Then
				For j As Integer = i + 1 To Components.Count - 1
					If CType(Components(j), ZENLELIX.ZenvoTia.cModelNamed).Alive = True And j <> i Then
						Dim xC1 As cTemplateComponent = Components(i)
						Dim xC2 As cTemplateComponent = Components(j)

						Dim xGeomCNSTR As List(Of cSAPConstraint) = GetContraintFromComponentEnds(xC1, xC2, xTOL)

						For idxC As Integer = 0 To xGeomCNSTR.Count - 1
							If Transformation.MirrorXY = True Then
								xGeomCNSTR(idxC).MirrorAboutAxis(eMirrorPlaneTypes.XYPlane, True)
							End If
							If Transformation.MirrorXZ = True Then
								xGeomCNSTR(idxC).MirrorAboutAxis(eMirrorPlaneTypes.XZPlane, True)
							End If
							If Transformation.MirrorYZ = True Then
								xGeomCNSTR(idxC).MirrorAboutAxis(eMirrorPlaneTypes.YZPlane, True)
							End If

							xGeomCNSTR(idxC).Scale(Transformation.Sx, Transformation.Sy, Transformation.Sz)
							If Transformation.Rx <> 0 Then xGeomCNSTR(idxC).Rotate(eAxisDirections.X, Transformation.Rx)
							If Transformation.Ry <> 0 Then xGeomCNSTR(idxC).Rotate(eAxisDirections.Y, Transformation.Ry)
							If Transformation.Rz <> 0 Then xGeomCNSTR(idxC).Rotate(eAxisDirections.Z, Transformation.Rz)
							xGeomCNSTR(idxC).Move(Transformation.Dx, Transformation.Dy, Transformation.Dz)
						Next

						' Constraints are still found and transformed when AutoAddConstraints is
						' False, but they are added to the model only when it is True.
						If xGeomCNSTR.Count > 0 And AutoAddConstraints = True Then
							xScn.Constraints.AddRange(xGeomCNSTR)
						End If

					End If
				Next
			End If
		Next

		Return xScn
	End Function
	''' <summary>
	''' Tests every end plane of inC1 against every end plane of inC2; a pair whose centres lie
	''' within inTol yields one constraint holding both planes' points. With inTol 0.1, centres 0.05
	''' apart match and 0.2 apart do not. Returns an empty list when nothing matches.
	''' </summary>
	Private Function GetContraintFromComponentEnds(inC1 As cTemplateComponent, inC2 As cTemplateComponent, inTol As Double) As List(Of cSAPConstraint)
		Dim xCNSTR As New List(Of cSAPConstraint)

		For Each xCP As cComponentEndPlane In inC1.EndMeshes
			For Each xCP2 As cComponentEndPlane In inC2.EndMeshes
				Dim xDist As Double = xCP.Center.DistanceFromPoint(xCP2.Center)

				If xDist <= inTol Then
					Dim xCTR As New cSAPConstraint
					xCTR.AddToPoints(xCP.Points, inTol)
					xCTR.AddToPoints(xCP2.Points, inTol)

					xCNSTR.Add(xCTR)
				End If
			Next
		Next


		Return xCNSTR
	End Function
#End Region
End Class
