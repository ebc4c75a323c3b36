' Creates foundation entities and edits them through a modal template dialog. The GetNew overloads
' build either a property object or a foundation that points to a property, chosen by entity type,
' and every public entry point except Finalized runs core initialization first. ModifyShow finds
' the property behind an entity and turns it into a pier-frame template with From. It edits a copy
' in the dialog, and on OK writes the template, name, vertical offset and connection layout back,
' then refreshes referenced items.
Imports ZENLELIX.ZenvoTia
Imports ZenleLixExternalEntity
Imports BriviNor.Core

Public Class SharedEntityFactory

#Region "Shared Factory Methods"
	''' <summary>
	''' FoundationProperty and FoundationRubbish give a CBridgeFoundationProperty, while
	''' FoundationWHole and FoundationBoole give a CBridgeFoundation with no property attached. Any
	''' other type returns Nothing.
	''' </summary>
	Public Shared Function GetNew(entityType As eEntityType) As iEntityBase
		RequireCoreInitialization()
		ModLogger.Log(String.Format("GetNew({0})", entityType), True)
		Select Case entityType
			Case eEntityType.FoundationProperty
				Return New CBridgeFoundationProperty With {.EntityType = entityType}
			Case eEntityType.FoundationWHole
				Return New CBridgeFoundation With {.EntityType = entityType}
			Case eEntityType.FoundationRubbish
				Return New CBridgeFoundationProperty With {.EntityType = entityType}
			Case eEntityType.FoundationBoole
				Return New CBridgeFoundation With {.EntityType = entityType}
			Case Else
				Return Nothing
		End Select
	End Function
	Public Shared Function GetNew(entityType As eEntityType, entityProperty As iEntityProperty) As iEntityBase
		RequireCoreInitialization()
		ModLogger.Log(String.Format("GetNew({0},{1})", entityType, entityProperty), True)
		' entityProperty must not be Nothing, because its EntityType is read before any check. A
		' property tagged with either of these two types must be a CBridgeFoundationProperty, or
		' DirectCast throws InvalidCastException.
		If entityProperty.EntityType = eEntityType.FoundationProperty Or entityProperty.EntityType = eEntityType.FoundationRubbish Then
			Dim bpf As CBridgeFoundationProperty = DirectCast(entityProperty, CBridgeFoundationProperty)
			ModLogger.Log(String.Format("N:{0}, #:{1}, T:{2}", bpf.Name, bpf.NumberConnections, bpf.ConnectionType), True)
		End If
		Select Case entityType
			' The new property copies ep's data through InitializeFrom. If entityProperty is not a
			' CBridgeFoundationProperty, the code falls through to Return Nothing.
			Case eEntityType.FoundationProperty, eEntityType.FoundationRubbish
				Dim ep As CBridgeFoundationProperty = TryCast(entityProperty, CBridgeFoundationProperty)
				If ep IsNot Nothing Then
					Dim bep As New CBridgeFoundationProperty With {.EntityType = entityType}
					bep.InitializeFrom(ep)
					Return bep
				End If
			Case eEntityType.FoundationWHole, eEntityType.FoundationBoole
				' The foundation keeps the given property object itself, with no copy through
				' InitializeFrom.
				Return New CBridgeFoundation With {.EntityType = entityType, .MyProperty = entityProperty}
		End Select
		Return Nothing
	End Function
	''' <summary>
	''' Returns True only when the dialog closed with OK. Cancel, a non-matching entity class or an
	''' unknown type returns False, and the entity is left unchanged.
	''' </summary>
	Public Shared Function ModifyShow(ByRef entity As iEntityBase, enableChanges As Boolean) As Boolean
		RequireCoreInitialization()
		ModLogger.Log(String.Format("ModifyShow({0},{1})", entity, enableChanges), True)
		Dim isChanged As Boolean = False
		Select Case entity.EntityType
			Case eEntityType.FoundationProperty, eEntityType.FoundationRubbish
				Dim ep As CBridgeFoundationProperty = TryCast(entity, CBridgeFoundationProperty)
				If ep IsNot Nothing Then
					' From returns Nothing when there is no TemplateProperty. The dialog then
					' opens without data, and a cancel makes currentData Nothing.
					Dim currentData As BridgePierFrame = From(ep)
					currentData = ModifyShow(ep.Name, currentData, enableChanges, isChanged)
					If currentData IsNot Nothing Then
						If isChanged Then

							ep.TemplateProperty = currentData.ToBridgeFoundationProperty()
							ep.Name = currentData.Name
							If currentData.Foundation.Count > 0 Then
								' The offset is half the first foundation layer's thickness, so a
								' thickness of 1.2 gives 0.6.
								ep.VerticalOffset = currentData.Foundation(0).Thickness / 2
							Else
								ep.VerticalOffset = 0
							End If

							Select Case currentData.PierFrameType
								Case Templates.Pilecap, Templates.PileBatter, Templates.PilePier, Templates.Shaft, Templates.IsolatedFooting
									ep.NumberConnections = 1
									' ReDim (1) creates indices 0 and 1, and only index 1 is set.
									' The array is therefore read 1-based, with NumberConnections
									' entries.
									ReDim ep.ConnectionType(1)
									ep.ConnectionType(1) = 1
								Case Templates.CombinedFooting
									ep.NumberConnections = 2
									' A combined footing has two connections, stored at indices 1
									' and 2.
									ReDim ep.ConnectionType(2)
									ep.ConnectionType(1) = 1
									ep.ConnectionType(2) = 1
							End Select

							' This runs last, after the template, name, offset and connections
							' have all been updated.
							ep.UpdateReferencedItems()
						End If
						Return isChanged
					End If
				End If
			' For a foundation, the edits go to the property object it references. Anything else
			' holding that same property sees the change.
			Case eEntityType.FoundationWHole, eEntityType.FoundationBoole
				Dim ep As CBridgeFoundation = TryCast(entity, CBridgeFoundation)
				If ep IsNot Nothing Then
					Dim epProp As CBridgeFoundationProperty = TryCast(ep.MyProperty, CBridgeFoundationProperty)
					If epProp IsNot Nothing Then
						Dim currentData As BridgePierFrame = From(epProp)
						currentData = ModifyShow(epProp.Name, currentData, enableChanges, isChanged)
						If currentData IsNot Nothing Then
							If isChanged Then
								epProp.TemplateProperty = currentData.ToBridgeFoundationProperty()
								epProp.Name = currentData.Name

								If currentData.Foundation.Count > 0 Then
									epProp.VerticalOffset = currentData.Foundation(0).Thickness / 2
								Else
									epProp.VerticalOffset = 0
								End If

								Select Case currentData.PierFrameType
									Case Templates.Pilecap, Templates.PileBatter, Templates.PilePier, Templates.Shaft, Templates.IsolatedFooting
										epProp.NumberConnections = 1
										ReDim epProp.ConnectionType(1)
										epProp.ConnectionType(1) = 1
									Case Templates.CombinedFooting
										epProp.NumberConnections = 2
										ReDim epProp.ConnectionType(2)
										epProp.ConnectionType(1) = 1
										epProp.ConnectionType(2) = 1
								End Select

								epProp.UpdateReferencedItems()
							End If
							Return isChanged
						End If
					End If
				End If
		End Select
		Return False
	End Function
	''' <summary>
	''' The dialog edits a clone with EntityName applied, so Cancel leaves the caller's frame
	''' untouched. On OK the form's frame replaces it and isChanged becomes True. isChanged is never
	''' set back to False here, so callers start it at False.
	''' </summary>
	Private Shared Function ModifyShow(EntityName As String, BridgePierData As BridgePierFrame, enableChanges As Boolean, Optional ByRef isChanged As Boolean = False) As BridgePierFrame
		Dim formD As New TemplatePropertiesForm
		If BridgePierData IsNot Nothing Then
			formD.BridgePierData = TryCast(BridgePierData.Clone(), BridgePierFrame)
			formD.BridgePierData.Name = EntityName
		End If
		formD.EnableChanges = enableChanges
		If formD.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
			BridgePierData = formD.BridgePierData
			isChanged = True
		End If
		formD.Dispose()
		formD = Nothing
		Return BridgePierData
	End Function
	Private Shared Sub RequireCoreInitialization()
		' The log value is True when the app was not yet initialized.
		ModLogger.Log(String.Format("RequireCoreInitialization() = {0}", Not AppHandler.IsInitialized), AppHandler.IsInitialized)

		' Both initializers run on every call, whatever IsInitialized reports.
		AppHandler.InitializeApplication()
		MaterialsHandler.Initialize(ModEntityFactory.SapModel)
	End Sub
	''' <summary>
	''' Only writes a log entry.
	''' </summary>
	Public Shared Sub Finalized()
		ModLogger.Log("Finalized()", True)

	End Sub

	''' <summary>
	''' Maps the template type to a concrete frame class, with unknown types falling back to
	''' IsolatedFooting, and then loads the template's data into it. A Nothing input or a missing
	''' template returns Nothing.
	''' </summary>
	Public Shared Function From(obj As CBridgeFoundationProperty) As BridgePierFrame
		Dim bpf As BridgePierFrame = Nothing
		If obj IsNot Nothing AndAlso obj.TemplateProperty IsNot Nothing Then
			Select Case obj.TemplateProperty.TemplateType
				Case Templates.IsolatedFooting
					bpf = New IsolatedFooting()
				Case Templates.CombinedFooting
					bpf = New CombinedFooting()
				Case Templates.Pilecap
					bpf = New PileCap()
				Case Templates.PileBatter
					bpf = New PileBatter()
				Case Templates.PilePier
					bpf = New PilePier()
				Case Templates.Shaft
					bpf = New Shaft()
				Case Else
					bpf = New IsolatedFooting()
			End Select
			bpf.FromBridgeFoundationProperty(obj.TemplateProperty)
		End If
		Return bpf
	End Function
#End Region

End Class
