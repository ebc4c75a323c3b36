' Models a bridge pier frame whose foundation is a rectangular group of battered piles under one
' footing, and exposes its parameters to a property grid. The public fields hold the state. The
' constructors, the unit-dependent defaults, XML reading and FromBridgeFoundationProperty all fill
' these fields and then call CreateMainObjectsFromProperties, which rebuilds one uniform column
' and one PileGroupBatter from them. UpdateSoilData derives the zoned soil data from pile length,
' soil cover, zone count and average Ks, so it has to run before that rebuild whenever those
' inputs change. The nested cTabProperties class edits the same fields directly through its
' Parent, and it orders, converts and lists values for the grid.
Imports System.Drawing
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Common
Imports ZENLELIX.NAUtil.Gr2D

''' <summary>
''' Pier frame template for a battered pile group. Default initialization tags it with
''' Templates.PileBatter, and ToBridgeFoundationProperty passes that tag on as TemplateType.
''' </summary>
Public Class PileBatter
	Inherits BridgePierFrame


#Region "Fields"

	''' <summary>
	''' Unlike the other column dimensions this one is private. Only the unit defaults and
	''' InitializeMeFrom set it, and CreateMainObjectsFromProperties passes it to the column as its
	''' height.
	''' </summary>
	Private ColumnHeight As Double
	''' <summary>
	''' Column plan dimensions, passed with ColumnHeight to the single ColumnUniform that
	''' CreateMainObjectsFromProperties creates.
	''' </summary>
	Public ColumnWidth As Double
	Public ColumnDepth As Double
	Public FootingMaterialGUID As String
	Public FootingTh As Double
	''' <summary>
	''' Footing extension beyond the outer pile line on each side. The grid's LengthLx is computed
	''' as 2 * OverhangX + (NPilesX - 1) * PileSpacingX, and LengthLy uses the Y values the same
	''' way.
	''' </summary>
	Public OverhangX As Double
	Public OverhangY As Double
	Public MaximumMeshSize As Double
	Public PileMaterialGUID As String
	Public PileDiameter As Double
	Public PileLength As Double
	''' <summary>
	''' Pile counts along X and Y. They are set to 3 only in the no-source branch of
	''' InitializeMeFrom, so ResetToDefaults does not restore them.
	''' </summary>
	Public NPilesX As Integer
	Public NPilesY As Integer
	Public PileSpacingX As Double
	Public PileSpacingY As Double
	Public PileBatterAngleX As Double
	Public PileBatterAngleY As Double
	''' <summary>
	''' Depth of soil above the insertion point. UpdateSoilData adds it to PileLength, so the soil
	''' zones cover the pile length plus this cover.
	''' </summary>
	Public SoilCover As Double
	''' <summary>
	''' Zoned soil stiffness data given to the pile group. UpdateSoilData regenerates it from
	''' scratch. XML reading can then replace its Layers with the stored layers.
	''' </summary>
	Public SoilData As cSoilDataForK
	''' <summary>
	''' Copied between instances and set to zero by default. No other method in this class reads it.
	''' </summary>
	Public PileTipVertStiff As Double
	''' <summary>
	''' Average modulus of subgrade reaction. It is seeded in force per length cubed (see the
	''' default initializers) and passed to both UpdateSoilData and the pile group.
	''' </summary>
	Public AverageKs As Double
	''' <summary>
	''' Written to and read from XML under the tag "ShearFactor", and passed to
	''' PileGroupBatter.Update. It is a different field from ShearFactor, which feeds only the soil
	''' data built in UpdateSoilData.
	''' </summary>
	Public ShearSpringFactor As Double
	''' <summary>
	''' Number of soil zones. UpdateSoilData divides the soil depth by it to get the zone thickness,
	''' so it must be positive for a finite thickness.
	''' </summary>
	Public NKZones As Integer
	''' <summary>
	''' Defaults to 0.1. Its only use is as the last argument of the cSoilDataForK built in
	''' UpdateSoilData.
	''' </summary>
	Public ShearFactor As Double
	''' <summary>
	''' Pile end spring. The XML writer and reader treat it as optional, and it is cloned when one
	''' instance is copied from another.
	''' </summary>
	Public Spring As FoundationSpring

#End Region

#Region "Model ReadWrite"

	''' <summary>
	''' Writes the frame as one XML node. Each value goes on its own tagged line, one tab deeper
	''' than the node, so ExtractFromXMLStream can read the values in any order. The column
	''' dimensions are not part of this node.
	''' </summary>
	Public Overrides Sub AddToXMLStream(ByVal inStream As cXMLStream, ByVal inTag As String, ByVal inTab As String)
		' Fails before anything is written, so a null stream never leaves a half-opened node.
		If (inStream Is Nothing) Then Throw New cException(cException.eType.ParameterIsNull)

		'Begin writing the Model signature.
		inStream.WriteNodeStart(inTag, inTab)

		With inStream
			' The version must stay first and equal to 1, because the reader reads exactly one
			' line for it and rejects any other value.
			.WriteValueLine("ClassVersion", 1, inTab + inStream.Tab)
			.WriteValueLine("Name", MyBase.Name, inTab + inStream.Tab)
			.WriteValueLine("FootingTh", FootingTh, inTab + inStream.Tab)
			.WriteValueLine("PileDiameter", PileDiameter, inTab + inStream.Tab)
			.WriteValueLine("PileLength", PileLength, inTab + inStream.Tab)
			.WriteValueLine("NPilesX", NPilesX, inTab + inStream.Tab)
			.WriteValueLine("NPilesY", NPilesY, inTab + inStream.Tab)
			.WriteValueLine("PileSpacingX", PileSpacingX, inTab + inStream.Tab)
			.WriteValueLine("PileSpacingY", PileSpacingY, inTab + inStream.Tab)
			.WriteValueLine("AverageKs", AverageKs, inTab + inStream.Tab)
			.WriteValueLine("NKZones", NKZones, inTab + inStream.Tab)
			' The stored tag name differs from the field name. Keep both sides in step: the reader
			' maps "ShearFactor" back to ShearSpringFactor, not to ShearFactor.
			.WriteValueLine("ShearFactor", ShearSpringFactor, inTab + inStream.Tab)
			.WriteValueLine("FootingMaterialGUID", FootingMaterialGUID, inTab + inStream.Tab)
			.WriteValueLine("PileMaterialGUID", PileMaterialGUID, inTab + inStream.Tab)
			.WriteValueLine("OverhangX", OverhangX, inTab + inStream.Tab)
			.WriteValueLine("OverhangY", OverhangY, inTab + inStream.Tab)
			.WriteValueLine("MaximumMeshSize", MaximumMeshSize, inTab + inStream.Tab)
			.WriteValueLine("PileBatterAngleX", PileBatterAngleX, inTab + inStream.Tab)
			.WriteValueLine("PileBatterAngleY", PileBatterAngleY, inTab + inStream.Tab)
			.WriteValueLine("SoilCover", SoilCover, inTab + inStream.Tab)
			' Omitted when no spring exists. The reader then leaves Spring as it was and does not
			' create a new one.
			If Spring IsNot Nothing Then .WriteValueLine("Spring", Spring.AsString, inTab + inStream.Tab)
			' Layers are written only when both SoilData and its layer list exist. On reading they
			' override the layers that UpdateSoilData generates.
			If SoilData IsNot Nothing AndAlso SoilData.Layers IsNot Nothing Then .WriteValueLine("Layers", SoilData.LayersText(), inTab + inStream.Tab)
		End With
		inStream.WriteNodeEnd(inTag, inTab)

	End Sub

	''' <summary>
	''' Reads the node written by AddToXMLStream. The first line must carry ClassVersion. After
	''' that, tagged lines are applied in any order until inEndTag is reached, and only then are the
	''' soil data and model objects rebuilt.
	''' </summary>
	Public Overrides Sub ExtractFromXMLStream(ByVal inStream As cXMLStream, ByVal inEndTag As String)
		If (inStream Is Nothing) Then Throw New cException(cException.eType.ParameterIsNull)

		' Stays 0 when the first line is not ClassVersion, which makes the version check below
		' throw.
		Dim ClassVersionIn As Integer = 0
		' Held back until the end tag, because UpdateSoilData replaces SoilData with fresh zones
		' that would overwrite layers assigned any earlier.
		Dim SoilLayers As List(Of cSoilKVal) = Nothing

		'Read ClassVersion.
		inStream.ReadNextLine()
		' Only the very first line is checked for the version. A stream whose first line holds
		' some other tag is rejected rather than scanned.
		If (inStream.TagText = "ClassVersion") Then ClassVersionIn = inStream.ValInteger

		'If the reading is not succesful, throw an exception.
		If (ClassVersionIn <= 0 OrElse ClassVersionIn > 1) Then Throw New cException(cException.eType.CanNotReadThisVersion)

		'Read Model data.
		If ClassVersionIn > 1 Then
			Throw New cException(cException.eType.CanNotReadThisVersion)

		Else
			' Tags that are unknown or out of order fall to Case Else and are skipped. If EOF
			' comes before inEndTag, the loop ends without running UpdateSoilData or the rebuild,
			' and the fields already read stay set.
			Do Until inStream.EOF()
				inStream.ReadNextLine()

				'Read the appropriate tag.
				Select Case inStream.TagText
					Case "Name" : MyBase.Name = inStream.ValString
					Case "FootingTh" : FootingTh = inStream.ValDouble
					Case "PileDiameter" : PileDiameter = inStream.ValDouble
					Case "PileLength" : PileLength = inStream.ValDouble
					Case "NPilesX" : NPilesX = inStream.ValInteger
					Case "NPilesY" : NPilesY = inStream.ValInteger
					Case "PileSpacingX" : PileSpacingX = inStream.ValDouble
					Case "PileSpacingY" : PileSpacingY = inStream.ValDouble
					Case "AverageKs" : AverageKs = inStream.ValDouble
					Case "NKZones" : NKZones = inStream.ValInteger
					Case "ShearFactor" : ShearSpringFactor = inStream.ValDouble
					Case "FootingMaterialGUID" : FootingMaterialGUID = inStream.ValString
					Case "PileMaterialGUID" : PileMaterialGUID = inStream.ValString
					Case "OverhangX" : OverhangX = inStream.ValDouble
					Case "OverhangY" : OverhangY = inStream.ValDouble
					Case "MaximumMeshSize" : MaximumMeshSize = inStream.ValDouble
					Case "PileBatterAngleX" : PileBatterAngleX = inStream.ValDouble
					Case "PileBatterAngleY" : PileBatterAngleY = inStream.ValDouble
					Case "SoilCover" : SoilCover = inStream.ValDouble
					' A new FoundationSpring is created and parsed from the stored text, so
					' nothing is shared with any previous Spring.
					Case "Spring" : Spring = New FoundationSpring : Spring.UpdateFrom(inStream.ValString)
					Case "Layers" : SoilLayers = cSoilDataForK.LayersFrom(inStream.ValString)

					' The order matters. First, zones are regenerated from the values just read.
					' Then the stored layers, if any, replace the generated ones. Last, the column
					' and pile group are rebuilt from the final state.
					Case inEndTag
						UpdateSoilData()
						If SoilLayers IsNot Nothing Then SoilData.Layers = SoilLayers
						CreateMainObjectsFromProperties()
						Exit Sub
					Case Else
						'Do nothing.
				End Select
			Loop
		End If

	End Sub

#End Region

#Region "Model Sub-Properties"

	''' <summary>
	''' Each call returns a new grid wrapper around this instance. Edits made through the wrapper
	''' change this object's fields directly.
	''' </summary>
	Public Overrides Function SubPropertyObject() As cSubProperyObject
		Return New cTabProperties(Me, "Properties")
	End Function

#End Region

#Region "Constructors"

	''' <summary>
	''' The parameterless form always runs Initialize.
	''' </summary>
	Public Sub New()
		Me.New(True)

	End Sub

	''' <summary>
	''' The base is built with False, and initialization then happens here only when DoInitialize is
	''' True. With False the fields keep their type defaults until something else fills them.
	''' </summary>
	Public Sub New(ByVal DoInitialize As Boolean)
		MyBase.New(False)
		If (DoInitialize) Then Initialize()
	End Sub

	''' <summary>
	''' Copy constructor. It skips Initialize and takes every value from the source through
	''' InitializeMeFrom.
	''' </summary>
	Public Sub New(ByVal value As PileBatter)
		MyBase.New(False)
		InitializeMeFrom(value)
	End Sub

	''' <summary>
	''' Copies all fields from another PileBatter and then rebuilds the model objects. When inValue
	''' is Nothing or of another type, it falls back to the defaults instead. ShearSpringFactor is
	''' not among the copied fields.
	''' </summary>
	Protected Overrides Sub InitializeMeFrom(inValue As cModelBase)
		MyBase.InitializeMeFrom(inValue)

		Dim NeedsInitialization As Boolean = True
		If (Not inValue Is Nothing) Then
			Dim value As PileBatter = Nothing
			' TryCast returns Nothing for any other cModelBase type, which leaves
			' NeedsInitialization True and routes to the defaults.
			value = TryCast(inValue, PileBatter)

			If (Not value Is Nothing) Then
				NeedsInitialization = False

				'Copy Properties
				Me.ColumnHeight = value.ColumnHeight
				Me.ColumnWidth = value.ColumnWidth
				Me.ColumnDepth = value.ColumnDepth

				Me.FootingMaterialGUID = value.FootingMaterialGUID
				Me.FootingTh = value.FootingTh
				Me.OverhangX = value.OverhangX
				Me.OverhangY = value.OverhangY
				Me.MaximumMeshSize = value.MaximumMeshSize

				Me.PileMaterialGUID = value.PileMaterialGUID
				Me.PileDiameter = value.PileDiameter
				Me.PileLength = value.PileLength
				Me.NPilesX = value.NPilesX
				Me.NPilesY = value.NPilesY
				Me.PileSpacingX = value.PileSpacingX
				Me.PileSpacingY = value.PileSpacingY
				Me.PileBatterAngleX = value.PileBatterAngleX
				Me.PileBatterAngleY = value.PileBatterAngleY

				Me.SoilCover = value.SoilCover
				Me.AverageKs = value.AverageKs
				Me.NKZones = value.NKZones
				Me.PileTipVertStiff = value.PileTipVertStiff
				Me.ShearFactor = value.ShearFactor

				' SoilData and Spring are cloned rather than assigned, so the copy has its own
				' objects. If the source has none, the copy keeps whatever it already held.
				If (Not value.SoilData Is Nothing) Then Me.SoilData = value.SoilData.Clone()
				If (Not value.Spring Is Nothing) Then Me.Spring = value.Spring.Clone()

				' Rebuilds the column and foundation from the copied fields, so the copy does not
				' reuse the source's model objects.
				Me.CreateMainObjectsFromProperties()

			End If
		End If

		' Only the defaults that do not depend on units are set here. Dimensions, Ks, soil data
		' and position come from InitializeDefaultValues, which picks values based on the database
		' length unit.
		If (NeedsInitialization) Then
			'Initialize default values.
			MyBase.Name = "Pile Group"
			Me.PierFrameType = Templates.PileBatter

			Me.NPilesX = 3
			Me.NPilesY = 3
			Me.PileBatterAngleX = 0
			Me.PileBatterAngleY = 0
			Me.NKZones = 5
			Me.PileTipVertStiff = 0
			Me.ShearFactor = 0.1
			Me.Spring = New FoundationSpring(-1, -1, -1, -1, 0, 0)
			Me.FootingMaterialGUID = ""
			Me.PileMaterialGUID = ""
			MaterialsHandler.GetMaterialName(Me.PileMaterialGUID)
			InitializeDefaultValues()
		End If

	End Sub

	''' <summary>
	''' Picks the US or SI default set from the database length unit. A unit matching neither case
	''' leaves the dimensions, Ks and soil data untouched and skips the rebuild.
	''' </summary>
	Private Sub InitializeDefaultValues()
		Select Case xApp.WorkUnits.DBLengthUnit

			Case eLengthUnitType.ft, eLengthUnitType.inch
				InitializeDefaultValuesInUS()
			Case eLengthUnitType.m, eLengthUnitType.cm, eLengthUnitType.mm
				InitializeDefaultValuesInSI()

		End Select

	End Sub

	''' <summary>
	''' Seeds defaults for a foot or inch database by multiplying fixed base numbers by the length
	''' and force factors from xApp. For example, with a length factor of 1 and three piles per
	''' side, LengthLx = 2 * 20 + (3 - 1) * 60 = 160.
	''' </summary>
	Private Sub InitializeDefaultValuesInUS()
		'Default values are initialized in the database units. So, let's get the conversion factors from the current length units in the database.
		Dim LengthFactor As Double = xApp.GetLengthFactor()
		Dim ForceFactor As Double = xApp.GetForceFactor()

		'Now, initialize the default values to be in the current database units:
		Me.ColumnHeight = 30 * LengthFactor
		Me.ColumnWidth = 40 * LengthFactor
		Me.ColumnDepth = 40 * LengthFactor
		Me.FootingTh = 42 * LengthFactor
		Me.OverhangX = 20 * LengthFactor
		Me.OverhangY = 20 * LengthFactor
		Me.MaximumMeshSize = 36 * LengthFactor
		Me.PileDiameter = 20 * LengthFactor
		Me.PileLength = 600 * LengthFactor
		PileSpacingX = 60 * LengthFactor
		PileSpacingY = 60 * LengthFactor
		Me.SoilCover = 42 * LengthFactor
		' Ks is a modulus per unit volume, so it scales by force over length cubed instead of by
		' length alone.
		Me.AverageKs = 0.1 * ForceFactor / LengthFactor ^ 3

		' Must run after PileLength, SoilCover and AverageKs are set, because it reads them. It
		' must also run before the rebuild, which hands SoilData to the pile group.
		Me.UpdateSoilData()

		' The group is built at the origin. The pier frame's insertion point and rotation are
		' reset here and place the group later.
		Me.X0 = 0
		Me.Y0 = 0
		Me.Z0 = 0
		Me.AngleAboutZ = 0

		Me.CreateMainObjectsFromProperties()
	End Sub

	''' <summary>
	''' Same structure as the US defaults, with SI base numbers. With a length factor of 1, LengthLx
	''' = 2 * 0.5 + (3 - 1) * 1.5 = 4, and the soil zones span 15 + 1 = 16 split into NKZones zones.
	''' </summary>
	Private Sub InitializeDefaultValuesInSI()
		'Default values are initialized in the database units. So, let's get the conversion factors from the current length units in the database.
		Dim LengthFactor As Double = xApp.GetLengthFactor()
		Dim ForceFactor As Double = xApp.GetForceFactor()

		'Now, initialize the default values to be in the current database units:
		Me.ColumnHeight = 0.75 * LengthFactor
		Me.ColumnWidth = 1 * LengthFactor
		Me.ColumnDepth = 1 * LengthFactor
		Me.FootingTh = 1 * LengthFactor
		Me.OverhangX = 0.5 * LengthFactor
		Me.OverhangY = 0.5 * LengthFactor
		Me.MaximumMeshSize = 1 * LengthFactor
		Me.PileDiameter = 0.5 * LengthFactor
		Me.PileLength = 15 * LengthFactor
		PileSpacingX = 1.5 * LengthFactor
		PileSpacingY = 1.5 * LengthFactor
		Me.SoilCover = 1 * LengthFactor
		Me.AverageKs = 27000.0 * ForceFactor / LengthFactor ^ 3

		Me.UpdateSoilData()

		Me.X0 = 0
		Me.Y0 = 0
		Me.Z0 = 0
		Me.AngleAboutZ = 0

		Me.CreateMainObjectsFromProperties()
	End Sub

	''' <summary>
	''' Only the unit-dependent values are reset: dimensions, Ks, soil data and position. Pile
	''' counts, batter angles, spring, materials and name keep their current values.
	''' </summary>
	Public Sub ResetToDefaults()
		'Reset the Properties back to the original state.
		InitializeDefaultValues()
	End Sub

	''' <summary>
	''' Copies through the copy constructor. That path clones SoilData and Spring and rebuilds the
	''' model objects.
	''' </summary>
	Public Overrides Function Clone() As cModelBase
		Return New PileBatter(Me)
	End Function

#End Region

#Region "Properties Data - Objects Data Synchronization"

	''' <summary>
	''' Throws away the current Columns and Foundation and creates new ones. Objects held from an
	''' earlier call are not updated.
	''' </summary>
	Protected Overrides Sub CreateMainObjectsFromProperties()
		'Remember that for Pile Groups, the group of objects (footing and piles) are located at the origin. The insertion point of the pier frame determines the displacement
		'of the group from its origin.

		'Let's create a new column.
		Me.Columns = New ColumnGroup()
		' A single column. Its plan size and height come from the column fields, and its last
		' argument is the frame's X0.
		Me.Columns.Add(New ColumnUniform("C", Me.ColumnWidth, Me.ColumnDepth, 0, Me.ColumnHeight, Me.X0))

		'Create the foundation.
		Me.Foundation = New FoundationGroup()
		' The foundation always holds exactly this one pile group. UpdateMainObjectsFromProperties
		' depends on that and updates index 0 in place.
		Dim BatterPile1 As New PileGroupBatter("BatterPile1", Me.FootingMaterialGUID, Me.FootingTh, OverhangX, OverhangY,
											 Me.MaximumMeshSize, Me.PileMaterialGUID, Me.PileDiameter, Me.PileLength,
											 Me.NPilesX, Me.NPilesY, Me.PileSpacingX, Me.PileSpacingY, Me.PileBatterAngleX, Me.PileBatterAngleY,
											 Me.Spring, Me.SoilCover, Me.AverageKs, Me.NKZones, Me.SoilData)
		Me.Foundation.Add(BatterPile1)


	End Sub
	''' <summary>
	''' Pushes the current fields into the existing pile group without recreating it. It does
	''' nothing when there is no foundation, the foundation is empty, or its first item is not a
	''' PileGroupBatter. The column and SoilData are left as they are.
	''' </summary>
	Public Overrides Sub UpdateMainObjectsFromProperties()

		If Not Me.Foundation Is Nothing Then
			If Me.Foundation.Count > 0 Then

				Dim BatterPile As PileGroupBatter = TryCast(Me.Foundation(0), PileGroupBatter)

				'Update members.
				If Not BatterPile Is Nothing Then
					' Unlike the constructor call in CreateMainObjectsFromProperties, this call
					' also passes ShearSpringFactor.
					BatterPile.Update(Me.FootingMaterialGUID, Me.FootingTh, OverhangX, OverhangY,
						 Me.MaximumMeshSize, Me.PileMaterialGUID, Me.PileDiameter, Me.PileLength,
						 Me.NPilesX, Me.NPilesY, Me.PileSpacingX, Me.PileSpacingY, Me.PileBatterAngleX, Me.PileBatterAngleY,
						 Me.Spring, Me.SoilCover, Me.AverageKs, Me.NKZones, Me.SoilData, Me.ShearSpringFactor)

				End If

			End If
		End If


	End Sub
	''' <summary>
	''' Replaces SoilData with NKZones equal zones spanning PileLength + SoilCover. For example, 15
	''' + 1 over 5 zones gives a thickness of 3.2. Any layers edited or read earlier are lost, and
	''' an NKZones of zero makes the Double division infinite or NaN.
	''' </summary>
	Protected Sub UpdateSoilData()

		'Update SoilData
		SoilData = New cSoilDataForK(2, Me.NKZones, (Me.PileLength + Me.SoilCover) / Me.NKZones, Me.AverageKs, Me.ShearFactor)

	End Sub

	''' <summary>
	''' Takes the foundation values from a shared property object and rebuilds the model objects.
	''' SoilData is taken from obj as is, without UpdateSoilData. A Nothing obj fails on the first
	''' member access.
	''' </summary>
	Public Overrides Sub FromBridgeFoundationProperty(ByVal obj As BridgeFoundationProperty)

		Me.FootingMaterialGUID = obj.FootingMaterialGUID
		Me.PileMaterialGUID = obj.PileMaterialGUID
		Me.FootingTh = obj.FootingTh
		Me.OverhangX = obj.OverhangX
		Me.OverhangY = obj.OverhangY
		Me.MaximumMeshSize = obj.MaximumMeshSize
		Me.PileDiameter = obj.PileDiameter
		Me.PileLength = obj.PileLength
		Me.NPilesX = obj.NPilesX
		Me.NPilesY = obj.NPilesY
		Me.PileSpacingX = obj.PileSpacingX
		Me.PileSpacingY = obj.PileSpacingY
		Me.PileBatterAngleX = obj.PileBatterAngleX
		Me.PileBatterAngleY = obj.PileBatterAngleY
		' Spring and SoilData are assigned directly, with no Clone, unlike the copy path in
		' InitializeMeFrom.
		Me.Spring = obj.Spring
		Me.SoilCover = obj.SoilCover
		Me.AverageKs = obj.AverageKs
		Me.NKZones = obj.NKZones
		Me.SoilData = obj.SoilData

		Me.CreateMainObjectsFromProperties()

	End Sub

	''' <summary>
	''' Counterpart of FromBridgeFoundationProperty with the same set of foundation fields. Column
	''' dimensions, ShearFactor and ShearSpringFactor are not carried over, and Spring and SoilData
	''' are passed without cloning.
	''' </summary>
	Public Overrides Function ToBridgeFoundationProperty() As BridgeFoundationProperty
		Return New BridgeFoundationProperty() With {.TemplateType = Me.PierFrameType,
											   .FootingMaterialGUID = Me.FootingMaterialGUID,
											   .PileMaterialGUID = Me.PileMaterialGUID,
											   .FootingTh = Me.FootingTh,
											   .OverhangX = Me.OverhangX,
												.OverhangY = Me.OverhangY,
												.MaximumMeshSize = Me.MaximumMeshSize,
																		 .PileDiameter = Me.PileDiameter,
																		 .PileLength = Me.PileLength,
																		 .NPilesX = Me.NPilesX,
																		 .NPilesY = Me.NPilesY,
																		 .PileSpacingX = Me.PileSpacingX,
																		 .PileSpacingY = Me.PileSpacingY,
																		 .PileBatterAngleX = Me.PileBatterAngleX,
																		 .PileBatterAngleY = Me.PileBatterAngleY,
																		 .Spring = Me.Spring,
																		 .SoilCover = Me.SoilCover,
																		 .AverageKs = Me.AverageKs,
																		 .NKZones = Me.NKZones,
																		 .SoilData = Me.SoilData
																		 }

	End Function


#End Region

#Region "Sub-Properties class"

	''' <summary>
	''' The property grid wrapper for a PileBatter. Each property reads or writes a Parent field,
	''' and PropertyNameSorter fixes the order in which the grid lists them.
	''' </summary>
	<System.ComponentModel.TypeConverter(GetType(cTabProperties.PropertyNameSorter))>
	Private Class cTabProperties
		Inherits cSubProperyObject

		Protected Const CategoryGeneral As String = "General\11"
		Protected Const CategoryType As String = "Type\10"
		Protected Const CategoryPileCap As String = "Pile Cap\4"
		Protected Const CategoryPileGroup As String = "Pile Group\3"
		Protected Const CategorySoilProperties As String = "Soil Properties\2"

		''' <summary>
		''' Every property below reads and writes this object's fields. Its setters only assign
		''' values and do not rebuild the pile group or the soil data.
		''' </summary>
		Public Parent As PileBatter

		''' <summary>
		''' Builds a preview model: the resource image plus a transparent rectangle traced around
		''' it. The rectangle is centered at the origin with half the image size on each side, so a
		''' 200 by 100 image gives corners at (-100, -50) and (100, 50).
		''' </summary>
		Friend Overrides Function GetGrapicModel(ByVal UseLargeImage As Boolean) As cGraphicModel
			Dim ResultModel As New cGraphicModel()

			Dim EntName As String = "Batter Pile"

			'Create Image Object
			Dim ImageObj As cGrEntImage
			If UseLargeImage Then
				ImageObj = New cGrEntImage(My.Resources._2b_Pile_Batter_L, EntName)

			Else
				ImageObj = New cGrEntImage(My.Resources._2b_Pile_Batter_L, EntName)

			End If
			' The frame lines below read the image's pixel size, so Width and Height must be set
			' first.
			ImageObj.Width = ImageObj.Image.Size.Width
			ImageObj.Height = ImageObj.Image.Size.Height
			Dim DProp As New sDrawProperties(Color.Transparent)
			Dim EntView As New sView2D(EntName)
			EntView.Caption.Visible = False

			Dim bL As New cLine2D(-ImageObj.Width / 2, -ImageObj.Height / 2, -ImageObj.Width / 2, ImageObj.Height / 2) With {.DrawProperties = DProp}
			EntView.Lines.Add(bL)
			bL = New cLine2D(-ImageObj.Width / 2, ImageObj.Height / 2, ImageObj.Width / 2, ImageObj.Height / 2) With {.DrawProperties = DProp}
			EntView.Lines.Add(bL)
			bL = New cLine2D(ImageObj.Width / 2, ImageObj.Height / 2, ImageObj.Width / 2, -ImageObj.Height / 2) With {.DrawProperties = DProp}
			EntView.Lines.Add(bL)
			bL = New cLine2D(ImageObj.Width / 2, -ImageObj.Height / 2, -ImageObj.Width / 2, -ImageObj.Height / 2) With {.DrawProperties = DProp}
			EntView.Lines.Add(bL)

			Dim GrView As New cGrView2D(" ", "SI", 1, 0.18, 0.18, 0.01) With {.IsCurrent = True}
			GrView.DrawnEntities.Add(ImageObj, "")
			GrView.View2D = EntView
			GrView.View2D.UpdateEntitiesList()
			GrView.ComputeBounds()
			ResultModel.GrObjects.Add(GrView, "")

			Return ResultModel

		End Function

		''' <summary>
		''' A large request returns a different resource from the small one.
		''' </summary>
		Friend Overrides Function GetGrapicImage(ByVal UseLargeImage As Boolean) As Bitmap
			If UseLargeImage Then Return My.Resources._2_Pile_Group_XL
			Return My.Resources._2b_Pile_Batter_L
		End Function

		''' <summary>
		''' Draws a fixed schematic with placeholder sizes and labels, not the Parent's values: a
		''' plan view of a 3 by 2 pile grid and a side view of the cap with its piles. The two views
		''' are offset sideways so they do not overlap.
		''' </summary>
		Private Function DrawnGrapicModel() As cGraphicModel
			Dim EntModel As New cGraphicModel()

			'Define Parameters-----------------------------------------
			Dim LengthFactor As Double = 0.25
			Dim PCapH As Double = 1.0 * LengthFactor
			Dim PileCapL As Double = 0.6 * LengthFactor
			Dim PileCapH As Double = 6.0 * LengthFactor
			Dim PileSpacX As Double = 2 * LengthFactor
			Dim PileSpacY As Double = 2 * LengthFactor

			Dim NumPilesX As Integer = 3
			Dim NumPilesY As Integer = 2

			Dim PCapH10 As Double = NumPilesX * PileSpacX
			Dim PCapW10 As Double = NumPilesY * PileSpacY
			Dim DimOffset As Double = 0.3

			Dim DimLine As cDimLine2D


			'Part1: 3D Model
			Dim VIGrps10 As New cGraphicObjects

			'-----------Piles
			Dim PileCap10 As New cGrEntRectangle(0, 0, PCapH10, PCapW10)
			VIGrps10.Add(PileCap10, "")

			' Half the span between the outer piles, so the grid is centered on the origin. With 3
			' piles at 0.5 spacing, dX = 0.5 and the pile centers fall at -0.5, 0 and 0.5.
			Dim dX As Double = (NumPilesX - 1) * PileSpacX / 2.0
			Dim dY As Double = (NumPilesY - 1) * PileSpacY / 2.0
			For i As Integer = 1 To NumPilesX
				Dim offsetX As Double = (i - 1) * PileSpacX
				For j As Integer = 1 To NumPilesY
					Dim offsetY As Double = (j - 1) * PileSpacY

					Dim pile10 As New cGrEntCircleInRect(offsetX - dX, offsetY - dY, PileCapL)
					VIGrps10.Add(pile10, "")
				Next
			Next

			' Shifts the plan view left by half the cap length, which is 0.75 here. Each dimension
			' line below gets the same shift so it stays aligned with the shapes.
			VIGrps10.Move(-PCapH10 / 2.0, 0, 0)

			'Dimension for PileCap L------------------------------
			DimLine = New cDimLine2D("Lx", New sPoint2D(-PCapH10 / 2, PCapW10 / 2), New sPoint2D(PCapH10 / 2, PCapW10 / 2), New sPoint2D(0, PCapW10 / 2 + DimOffset))
			DimLine.Move(-PCapH10 / 2, 0)
			VIGrps10.Add(New cGrEntDimLine(DimLine), "")
			'-----------------------------------------------------

			'Dimension for W-------------------------------------
			DimLine = New cDimLine2D("Ly", New sPoint2D(-PCapH10 / 2, -PCapW10 / 2), New sPoint2D(-PCapH10 / 2, PCapW10 / 2), New sPoint2D(-(PCapH10 / 2) - DimOffset, 0))
			DimLine.Move(-PCapH10 / 2, 0)
			VIGrps10.Add(New cGrEntDimLine(DimLine), "")

			' The spacing dimension spans from the first pile column to the second. With these
			' values its ends sit at x = -0.5 and 0 before the shift.
			DimLine = New cDimLine2D("Sx", New sPoint2D((-PCapH10 + PileSpacX) / 2, (PileSpacY - PCapW10) / 2), New sPoint2D((-PCapH10 + 3 * PileSpacX) / 2, (PileSpacY - PCapW10) / 2), New sPoint2D(0, -(PCapW10 / 2) - DimOffset))
			DimLine.Move(-PCapH10 / 2, 0)
			VIGrps10.Add(New cGrEntDimLine(DimLine), "")

			DimLine = New cDimLine2D("Sy", New sPoint2D((PCapH10 - PileSpacX) / 2, (-PCapW10 + 3 * PileSpacY) / 2), New sPoint2D((PCapH10 - PileSpacX) / 2, (PileSpacY - PCapW10) / 2), New sPoint2D((PCapH10 / 2) + DimOffset, 0))
			DimLine.Move(-PCapH10 / 2, 0)
			VIGrps10.Add(New cGrEntDimLine(DimLine), "")

			'Dim radius
			DimLine = New cDimLine2D("D", New sPoint2D((-PCapH10 + 3 * PileSpacX) / 2 - (PileCapL / 2), (PCapW10 - PileSpacY - PileCapL) / 2), New sPoint2D((-PCapH10 + 3 * PileSpacX) / 2 + (PileCapL / 2), (PCapW10 - PileSpacY - PileCapL) / 2), New sPoint2D(0, (PCapW10 - PileSpacY) / 2 + (PileCapL / 2) + DimOffset))
			DimLine.Move(-PCapH10 / 2, 0)
			VIGrps10.Add(New cGrEntDimLine(DimLine), "")
			'-----------------------------------------------------

			EntModel.GrObjects.AddRange(VIGrps10)

			'Part2: 3D Model
			Dim VIGrps21 As New cGraphicObjects
			Dim PileCap21 As New cGrEntRectangle(0, 0, PCapH10, PCapH)
			VIGrps21.Add(PileCap21, "")

			For i As Integer = 1 To NumPilesX
				Dim offsetX As Double = (i - 1) * PileSpacX
				Dim Pile21 As New cGrEntRectangle(0, 0, PileCapL, PileCapH)
				' Centers each pile under the cap along X, giving -0.5, 0 and 0.5 again. It drops
				' the pile by half the pile height plus half the cap thickness, (1.5 + 0.25) / 2 =
				' 0.875.
				Pile21.Move(offsetX + (PileSpacX / 2) - (PCapH10 / 2), -((PileCapH / 2) + (PCapH / 2)), 0)
				VIGrps21.Add(Pile21, "")
			Next

			' Shifts the side view right by the full cap length, so the two views sit side by
			' side.
			VIGrps21.Move(PCapH10, 0, 0)

			'Dimension for PileCap L-----------------------------
			DimLine = New cDimLine2D("Lx", New sPoint2D(-PCapH10 / 2, PCapH / 2), New sPoint2D(PCapH10 / 2, PCapH / 2), New sPoint2D(0, PCapH / 2 + DimOffset))
			DimLine.Move(PCapH10, 0)
			VIGrps21.Add(New cGrEntDimLine(DimLine), "")
			'----------------------------------------------------

			'Dimension for H------------------------------------
			DimLine = New cDimLine2D("T", New sPoint2D(PCapH10 / 2, PCapH / 2), New sPoint2D(PCapH10 / 2, -PCapH / 2), New sPoint2D((PCapH10 / 2) + DimOffset, 0))
			DimLine.Move(PCapH10, 0)
			VIGrps21.Add(New cGrEntDimLine(DimLine), "")

			DimLine = New cDimLine2D("H1", New sPoint2D(PCapH10 / 2, -PCapH / 2), New sPoint2D(PCapH10 / 2, -(PCapH / 2) - PileCapH), New sPoint2D((PCapH10 / 2) + DimOffset, 0))
			DimLine.Move(PCapH10, 0)
			VIGrps21.Add(New cGrEntDimLine(DimLine), "")
			'----------------------------------------------------

			EntModel.GrObjects.AddRange(VIGrps21)


			Return EntModel

		End Function


		''' <summary>
		''' Stores the parent before UpdateBrowsableProperties runs, so any property the base reads
		''' during setup is available from the start.
		''' </summary>
		Public Sub New(ByVal inObj As PileBatter, ByVal inCap As String)
			MyBase.New()

			Parent = inObj
			Caption = inCap
			UpdateBrowsableProperties()

		End Sub

#Region "Name"
		<System.ComponentModel.Browsable(True)>
		<System.ComponentModel.ReadOnly(False)>
		<cModelNamed.cCategoryAttribute(CategoryGeneral)>
		<cDisplayNameAttribute("Name")>
		<cModelNamed.cDescriptionAttribute("Name of pile group foundation.")>
		Public Overrides Property Name() As String
			Get
				Return Parent.Name
			End Get
			Set(ByVal value As String)
				Parent.Name = value
			End Set
		End Property
		''' <summary>
		''' Returning False means the grid never treats the value as changed from a default and
		''' never serializes it. The same holds for every ShouldSerialize function in this class.
		''' </summary>
		Private Function ShouldSerializeName() As Boolean
			Return False
		End Function
#End Region

#Region "Pile Cap"

		<System.ComponentModel.Browsable(True)>
		<System.ComponentModel.ReadOnly(False)>
		<cModelNamed.cCategoryAttribute(CategoryPileCap)>
		<cDisplayNameAttribute("Footing Material")>
		<cModelNamed.cDescriptionAttribute("The material used for the footing/pile cap.")>
		<System.ComponentModel.Editor(GetType(cComboBoxEditor), GetType(System.Drawing.Design.UITypeEditor))>
		<System.ComponentModel.TypeConverter(GetType(cComboBoxConverter))>
		<cUnitAttribute(cDisplayUnit.eType.Material)>
		Public Property FootingMat() As String
			Get
				' The grid shows the material's name, but the Parent stores only a GUID. The
				' getter looks the name up, and the setter hands the chosen name and the GUID
				' field to MaterialsHandler.SetMaterial.
				Return MaterialsHandler.GetMaterialName(Parent.FootingMaterialGUID)
			End Get
			Set(ByVal value As String)
				MaterialsHandler.SetMaterial(Parent.FootingMaterialGUID, value)
			End Set
		End Property
		Private Function ShouldSerializeFootingMat() As Boolean
			Return False
		End Function

		<System.ComponentModel.Browsable(True)>
		<System.ComponentModel.ReadOnly(True)>
		<cModelNamed.cCategoryAttribute(CategoryPileCap)>
		<cDisplayNameAttribute("Total Length, Lx")>
		<cModelNamed.cDescriptionAttribute("Total length of footing along the bridge bent cap beam. Calculated automatically from other dimensions.")>
		<System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
		<System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
		Public ReadOnly Property LengthLx() As Double
			Get
				' Derived and read-only. With Ox = 0.5, three piles and Sx = 1.5, it is 2 * 0.5 +
				' 2 * 1.5 = 4. With a single pile it reduces to 2 * Ox.
				Return Parent.OverhangX * 2 + (Parent.NPilesX - 1) * Parent.PileSpacingX
			End Get
		End Property
		Private Function ShouldSerializeLengthLx() As Boolean
			Return False
		End Function

		<System.ComponentModel.Browsable(True)>
		<System.ComponentModel.ReadOnly(True)>
		<cModelNamed.cCategoryAttribute(CategoryPileCap)>
		<cDisplayNameAttribute("Total Width, Ly")>
		<cModelNamed.cDescriptionAttribute("Total length of footing transverse to the bridge bent cap beam. Calculated automatically from other dimensions.")>
		<System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
		<System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
		Public ReadOnly Property LengthLy() As Double
			Get
				' Same rule across the width, using OverhangY, NPilesY and PileSpacingY.
				Return Parent.OverhangY * 2 + (Parent.NPilesY - 1) * Parent.PileSpacingY
			End Get
		End Property
		Private Function ShouldSerializeLengthLy() As Boolean
			Return False
		End Function

		<System.ComponentModel.Browsable(True)>
		<System.ComponentModel.ReadOnly(False)>
		<cModelNamed.cCategoryAttribute(CategoryPileCap)>
		<cDisplayNameAttribute("Thickness, T")>
		<cModelNamed.cDescriptionAttribute("Total thickness of footing.")>
		<System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
		<System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
		Public Property Thickness() As Double
			Get
				Return Parent.FootingTh
			End Get
			Set(ByVal value As Double)
				' A direct assignment. Callers must rebuild the model objects themselves for the
				' change to reach the pile group.
				Parent.FootingTh = value
			End Set
		End Property
		Private Function ShouldSerializeThickness() As Boolean
			Return False
		End Function

		<System.ComponentModel.Browsable(True)>
		<System.ComponentModel.ReadOnly(False)>
		<cModelNamed.cCategoryAttribute(CategoryPileCap)>
		<cDisplayNameAttribute("Overhang, Ox")>
		<cModelNamed.cDescriptionAttribute("Length of overhang along the bridge bent cap beam.")>
		<System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
		<System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
		Public Property OverhangX() As Double
			Get
				Return Parent.OverhangX
			End Get
			Set(ByVal value As Double)
				Parent.OverhangX = value
			End Set
		End Property
		Private Function ShouldSerializeOverhangX() As Boolean
			Return False
		End Function

		<System.ComponentModel.Browsable(True)>
		<System.ComponentModel.ReadOnly(False)>
		<cModelNamed.cCategoryAttribute(CategoryPileCap)>
		<cDisplayNameAttribute("Overhang, Oy")>
		<cModelNamed.cDescriptionAttribute("Length of overhang transverse to the bridge bent cap beam.")>
		<System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
		<System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
		Public Property OverhangY() As Double
			Get
				Return Parent.OverhangY
			End Get
			Set(ByVal value As Double)
				Parent.OverhangY = value
			End Set
		End Property
		Private Function ShouldSerializeOverhangY() As Boolean
			Return False
		End Function

		<System.ComponentModel.Browsable(True)>
		<System.ComponentModel.ReadOnly(False)>
		<cModelNamed.cCategoryAttribute(CategoryPileCap)>
		<cDisplayNameAttribute("Max Mesh Size")>
		<cModelNamed.cDescriptionAttribute("Maximum size of mesh.")>
		<System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
		<System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
		Public Property MaximumMeshSize() As Double
			Get
				Return Parent.MaximumMeshSize
			End Get
			Set(ByVal value As Double)
				Parent.MaximumMeshSize = value
			End Set
		End Property
		Private Function ShouldSerializeMaximumMeshSize() As Boolean
			Return False
		End Function

#End Region

#Region "Pile Group"

		<System.ComponentModel.Browsable(True)>
		<System.ComponentModel.ReadOnly(False)>
		<cModelNamed.cCategoryAttribute(CategoryPileGroup)>
		<cDisplayNameAttribute("Pile Material")>
		<cModelNamed.cDescriptionAttribute("The material used for the piles.")>
		<System.ComponentModel.Editor(GetType(cComboBoxEditor), GetType(System.Drawing.Design.UITypeEditor))>
		<System.ComponentModel.TypeConverter(GetType(cComboBoxConverter))>
		<cUnitAttribute(cDisplayUnit.eType.Material)>
		Public Property PileMat() As String
			Get
				' Resolves and stores the pile material the same way FootingMat does, through its
				' own GUID field.
				Return MaterialsHandler.GetMaterialName(Parent.PileMaterialGUID)
			End Get
			Set(ByVal value As String)
				MaterialsHandler.SetMaterial(Parent.PileMaterialGUID, value)
			End Set
		End Property
		Private Function ShouldSerializePileMat() As Boolean
			Return False
		End Function

		<System.ComponentModel.Browsable(True)>
		<System.ComponentModel.ReadOnly(False)>
		<cModelNamed.cCategoryAttribute(CategoryPileGroup)>
		<cDisplayNameAttribute("Number of Piles - Nx")>
		<cModelNamed.cDescriptionAttribute("Number of Piles along the bridge bent cap beam.")>
		<System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
		<System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
		Public Property NPilesX() As Integer
			Get
				Return Parent.NPilesX
			End Get
			Set(ByVal value As Integer)
				' Any integer is accepted here. LengthLx and the pile grid take whatever value is
				' stored.
				Parent.NPilesX = value
			End Set
		End Property
		Private Function ShouldSerializeNPilesX() As Boolean
			Return False
		End Function

		<System.ComponentModel.Browsable(True)>
		<System.ComponentModel.ReadOnly(False)>
		<cModelNamed.cCategoryAttribute(CategoryPileGroup)>
		<cDisplayNameAttribute("Number of Piles - Ny")>
		<cModelNamed.cDescriptionAttribute("Number of Piles transverse to the bridge bent cap beam.")>
		<System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
		<System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
		Public Property NPilesY() As Integer
			Get
				Return Parent.NPilesY
			End Get
			Set(ByVal value As Integer)
				Parent.NPilesY = value
			End Set
		End Property
		Private Function ShouldSerializeNPilesY() As Boolean
			Return False
		End Function

		<System.ComponentModel.Browsable(True)>
		<System.ComponentModel.ReadOnly(False)>
		<cModelNamed.cCategoryAttribute(CategoryPileGroup)>
		<cDisplayNameAttribute("Pile Diameter, D")>
		<cModelNamed.cDescriptionAttribute("Diameter of each Pile.")>
		<System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
		<System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
		Public Property PileDia() As Double
			Get
				Return Parent.PileDiameter
			End Get
			Set(ByVal value As Double)
				Parent.PileDiameter = value
			End Set
		End Property
		Private Function ShouldSerializePileDia() As Boolean
			Return False
		End Function

		<System.ComponentModel.Browsable(True)>
		<System.ComponentModel.ReadOnly(False)>
		<cModelNamed.cCategoryAttribute(CategoryPileGroup)>
		<cDisplayNameAttribute("Pile Vertical Length, H")>
		<cModelNamed.cDescriptionAttribute("Total vertical pile length, from insertion point to tip of pile.")>
		<System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
		<System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
		Public Property PileLength() As Double
			Get
				Return Parent.PileLength
			End Get
			Set(ByVal value As Double)
				' Changes the Parent's PileLength only. The zone thickness in SoilData keeps its
				' old value until UpdateSoilData runs again.
				Parent.PileLength = value
			End Set
		End Property
		Private Function ShouldSerializePileLength() As Boolean
			Return False
		End Function

		<System.ComponentModel.Browsable(True)>
		<System.ComponentModel.ReadOnly(False)>
		<cModelNamed.cCategoryAttribute(CategoryPileGroup)>
		<cDisplayNameAttribute("Pile Spacing - Sx")>
		<cModelNamed.cDescriptionAttribute("Pile spacing along the bridge bent cap beam.")>
		<System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
		<System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
		Public Property PileSpacingX() As Double
			Get
				Return Parent.PileSpacingX
			End Get
			Set(ByVal value As Double)
				Parent.PileSpacingX = value
			End Set
		End Property
		Private Function ShouldSerializePileSpacingX() As Boolean
			Return False
		End Function

		<System.ComponentModel.Browsable(True)>
		<System.ComponentModel.ReadOnly(False)>
		<cModelNamed.cCategoryAttribute(CategoryPileGroup)>
		<cDisplayNameAttribute("Pile Spacing - Sy")>
		<cModelNamed.cDescriptionAttribute("Pile spacing transverse to the bridge bent cap beam.")>
		<System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
		<System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
		Public Property PileSpacingY() As Double
			Get
				Return Parent.PileSpacingY
			End Get
			Set(ByVal value As Double)
				Parent.PileSpacingY = value
			End Set
		End Property
		Private Function ShouldSerializePileSpacingY() As Boolean
			Return False
		End Function

		<System.ComponentModel.Browsable(True)>
		<System.ComponentModel.ReadOnly(False)>
		<cModelNamed.cCategoryAttribute(CategoryPileGroup)>
		<cDisplayNameAttribute("Batter Angle Along X - Ax")>
		<cModelNamed.cDescriptionAttribute("Batter angle along the bridge bent cap beam.")>
		<System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
		<System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
		Public Property PileBatterAngleX() As Double
			Get
				Return Parent.PileBatterAngleX
			End Get
			Set(ByVal value As Double)
				Parent.PileBatterAngleX = value
			End Set
		End Property
		Private Function ShouldSerializePileBatterAngleX() As Boolean
			Return False
		End Function


		<System.ComponentModel.Browsable(True)>
		<System.ComponentModel.ReadOnly(False)>
		<cModelNamed.cCategoryAttribute(CategoryPileGroup)>
		<cDisplayNameAttribute("Batter Angle Along Y - Ay")>
		<cModelNamed.cDescriptionAttribute("Batter angle transverse to the bridge bent cap beam.")>
		<System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
		<System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
		Public Property PileBatterAngleY() As Double
			Get
				Return Parent.PileBatterAngleY
			End Get
			Set(ByVal value As Double)
				Parent.PileBatterAngleY = value
			End Set
		End Property
		Private Function ShouldSerializePileBatterAngleY() As Boolean
			Return False
		End Function

		<System.ComponentModel.Browsable(True)>
		<System.ComponentModel.ReadOnly(False)>
		<cModelNamed.cCategoryAttribute(CategoryPileGroup)>
		<cDisplayNameAttribute("Pile End Spring")>
		<cModelNamed.cDescriptionAttribute("Values of springs at the pile end to represent lateral and vertical subgrade modulus of soil.")>
		<System.ComponentModel.Editor(GetType(FoundationSpringEditor), GetType(System.Drawing.Design.UITypeEditor))>
		<System.ComponentModel.TypeConverter(GetType(System.ComponentModel.TypeConverter))>
		Public Property Spring() As FoundationSpring
			Get
				Return Parent.Spring
			End Get
			Set(ByVal value As FoundationSpring)
				' Assigns whatever instance the spring editor returns, with no cloning.
				Parent.Spring = value
			End Set
		End Property
		Private Function ShouldSerializeSpring() As Boolean
			Return False
		End Function

#End Region

#Region "Soil Properties"

		<System.ComponentModel.Browsable(True)>
		<System.ComponentModel.ReadOnly(False)>
		<cModelNamed.cCategoryAttribute(CategorySoilProperties)>
		<cDisplayNameAttribute("Soil Cover, Sc")>
		<cModelNamed.cDescriptionAttribute("The distance above the insertion point where soil layers start.")>
		<System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
		<System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
		Public Property SoilCover() As Double
			Get
				Return Parent.SoilCover
			End Get
			Set(ByVal value As Double)
				' Like PileLength, changing the cover does not regenerate the soil zones by
				' itself.
				Parent.SoilCover = value
			End Set
		End Property
		Private Function ShouldSerializeSoilCover() As Boolean
			Return False
		End Function

		<System.ComponentModel.Browsable(True)>
		<System.ComponentModel.ReadOnly(False)>
		<cModelNamed.cCategoryAttribute(CategorySoilProperties)>
		<cDisplayNameAttribute("Layer Properties")>
		<cModelNamed.cDescriptionAttribute("Values of lateral modulus of subgrade reaction in soil layers.")>
		<System.ComponentModel.Editor(GetType(cSoilDataForKEditor), GetType(System.Drawing.Design.UITypeEditor))>
		<System.ComponentModel.TypeConverter(GetType(System.ComponentModel.TypeConverter))>
		Public Property SoilData() As cSoilDataForK
			Get
				Return Parent.SoilData
			End Get
			Set(ByVal value As cSoilDataForK)
				' Replaces the Parent's soil data with the edited object. A later UpdateSoilData
				' would discard it.
				Parent.SoilData = value
			End Set
		End Property
		Private Function ShouldSerializeSoilData() As Boolean
			Return False
		End Function

#End Region

		''' <summary>
		''' Adds nothing to the base behavior.
		''' </summary>
		Friend Overrides Sub UpdateBrowsableProperties()
			MyBase.UpdateBrowsableProperties()

		End Sub

#Region "Unit Conversion"

		''' <summary>
		''' Only the two material properties are converted, through MaterialsHandler, with a
		''' case-insensitive name match. Every other value, including lengths, is returned
		''' unchanged, and ConvertUnits and ShowFormatted are not used.
		''' </summary>
		Public Overrides Function ConvertTo(ByVal PropertyName As String, ByVal PropertyValue As Object, ByVal ConvertUnits As Boolean, ByVal ShowFormatted As Boolean, Optional ByVal MyUnitsType As cDisplayUnit.eType = cDisplayUnit.eType.NoUnit) As Object
			Dim Result As Object

			If StrComp("FootingMat", PropertyName, vbTextCompare) = 0 Or
			   StrComp("PileMat", PropertyName, vbTextCompare) = 0 Then
				Result = MaterialsHandler.ConvertTo(PropertyValue)

			Else
				Result = PropertyValue

			End If

			Return Result

		End Function

		''' <summary>
		''' Mirror of ConvertTo for values coming back from the grid. Only the material names go
		''' through MaterialsHandler, and everything else passes through as given.
		''' </summary>
		Public Overrides Function ConvertFrom(ByVal PropertyName As String, ByVal Value As Object, ByVal ConvertUnits As Boolean, Optional ByVal MyUnitsType As cDisplayUnit.eType = cDisplayUnit.eType.NoUnit, Optional ByVal MyEnumType As System.Type = Nothing) As Object
			Dim Result As Object

			If StrComp("FootingMat", PropertyName, vbTextCompare) = 0 Or
			   StrComp("PileMat", PropertyName, vbTextCompare) = 0 Then
				Result = MaterialsHandler.ConvertFrom(Value)

			Else
				Result = Value

			End If

			Return Result

		End Function

		''' <summary>
		''' Fills the drop-down list only for the two material properties. For any other name,
		''' DescriptionList and SortType are left as the caller passed them.
		''' </summary>
		Public Overrides Sub GetDescriptionList(ByVal PropertyName As String, ByRef DescriptionList() As String, Optional ByRef SortType As cComboBoxEditor.eSortType = cComboBoxEditor.eSortType.NoSort)
			If StrComp("FootingMat", PropertyName, vbTextCompare) = 0 Or
			   StrComp("PileMat", PropertyName, vbTextCompare) = 0 Then
				MaterialsHandler.GetDescriptionList(DescriptionList)

			End If

		End Sub

#End Region

		''' <summary>
		''' Display-name attribute bound to cTabProperties through MyType, so the labels above
		''' belong to this wrapper rather than to other grids.
		''' </summary>
		Public Class cDisplayNameAttribute
			Inherits cDisplayNameAttributeBase

			Public Sub New(ByVal DisplayText As String)
				MyBase.New(DisplayText)
			End Sub

			Protected Overrides ReadOnly Property MyType() As System.Type
				Get
					Return GetType(cTabProperties)
				End Get
			End Property
		End Class

		''' <summary>
		''' Sets the order of the grid rows. The names come from lambda expressions rather than
		''' string literals, so a renamed property stays in sync. A new property needs both a larger
		''' array and an entry here.
		''' </summary>
		Public Class PropertyNameSorter
			Inherits cPropertyNameSorterBase

			Public Sub New()
				' Dim Names(19) gives indexes 0 to 19, one for each of the twenty properties
				' listed. Index order is the display order.
				Dim Names(19) As String

				Names(0) = GetPropertyName(Of cTabProperties, String)(Function(obj As cTabProperties) obj.Name)
				Names(1) = GetPropertyName(Of cTabProperties, String)(Function(obj As cTabProperties) obj.FootingMat)
				Names(2) = GetPropertyName(Of cTabProperties, Double)(Function(obj As cTabProperties) obj.LengthLx)
				Names(3) = GetPropertyName(Of cTabProperties, Double)(Function(obj As cTabProperties) obj.LengthLy)
				Names(4) = GetPropertyName(Of cTabProperties, Double)(Function(obj As cTabProperties) obj.Thickness)
				Names(5) = GetPropertyName(Of cTabProperties, Double)(Function(obj As cTabProperties) obj.OverhangX)
				Names(6) = GetPropertyName(Of cTabProperties, Double)(Function(obj As cTabProperties) obj.OverhangY)
				Names(7) = GetPropertyName(Of cTabProperties, Double)(Function(obj As cTabProperties) obj.MaximumMeshSize)
				Names(8) = GetPropertyName(Of cTabProperties, String)(Function(obj As cTabProperties) obj.PileMat)
				Names(9) = GetPropertyName(Of cTabProperties, Integer)(Function(obj As cTabProperties) obj.NPilesX)
				Names(10) = GetPropertyName(Of cTabProperties, Integer)(Function(obj As cTabProperties) obj.NPilesY)
				Names(11) = GetPropertyName(Of cTabProperties, Double)(Function(obj As cTabProperties) obj.PileDia)
				Names(12) = GetPropertyName(Of cTabProperties, Double)(Function(obj As cTabProperties) obj.PileLength)
				Names(13) = GetPropertyName(Of cTabProperties, Double)(Function(obj As cTabProperties) obj.PileSpacingX)
				Names(14) = GetPropertyName(Of cTabProperties, Double)(Function(obj As cTabProperties) obj.PileSpacingY)
				Names(15) = GetPropertyName(Of cTabProperties, Double)(Function(obj As cTabProperties) obj.PileBatterAngleX)
				Names(16) = GetPropertyName(Of cTabProperties, Double)(Function(obj As cTabProperties) obj.PileBatterAngleY)
				Names(17) = GetPropertyName(Of cTabProperties, FoundationSpring)(Function(obj As cTabProperties) obj.Spring)
				Names(18) = GetPropertyName(Of cTabProperties, Double)(Function(obj As cTabProperties) obj.SoilCover)
				Names(19) = GetPropertyName(Of cTabProperties, cSoilDataForK)(Function(obj As cTabProperties) obj.SoilData)
				SortOrder = Names
			End Sub
		End Class
	End Class


#End Region


End Class
