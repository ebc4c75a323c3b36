' Defines a pipe component built from two 180-degree arcs (from -90 to 90 degrees) of the same
' bend radius plus two straight legs whose lengths are set separately, and produces its mesh. Five
' dimensions live in fields; they are either copied from another instance or filled with defaults
' scaled by xApp.ApproxLFactor, and they are written to and read from a stream after the base
' class data, behind a version tag. GetLocalMesh turns the fields into meshed arcs and legs and
' rebuilds the list of end planes each time it runs. A private cTabProperties object, handed out
' through SubPropertyObjects, forwards every grid edit to the component's own properties, so the
' range checks in those setters also apply to user input. Nested attribute and sorter classes tie
' display text and property order to these types.
#Region " IMPORTS "
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Gr3D
Imports ZENLELIX.NAUtil
Imports System.ComponentModel
Imports ZENLELIX.ZenvoTia.cPropertyNameHelper

#End Region ' IMPORTS

#Region " CLASS DEFINITION "

''' <summary>
''' The type converter passes property ordering to the nested PropertyNameSorter, whose order list
''' is empty; the class ID attribute gives the type a fixed identifier.
''' </summary>
<System.ComponentModel.TypeConverter(GetType(cPipeUnequalSBend.PropertyNameSorter)), ZENLELIX.ZenvoTia.cClassID("76ca3964-5dbb-4770-a0c4-3c76c7a61b49")>
Public Class cPipeUnequalSBend
	Inherits ZENLELIX.ExtendedTemplates.cTemplateComponent
#Region " LOCAL CONSTANTS AND VARIABLES "
	''' <summary>
	''' Version tag that WriteSelf stores; ReadSelf accepts stored versions from 1 up to this value
	''' and throws BadFileContents for any other value.
	''' </summary>
	Private Const s_ClassVersion As Integer = 2
	''' <summary>
	''' GetLocalMesh halves this to get the section radius passed to the mesher; the setter keeps it
	''' above twice the thickness and below twice the bend radius.
	''' </summary>
	Private m_Diameter As Double
	''' <summary>
	''' Not range checked; GetLocalMesh leaves this leg out when it is zero or negative and
	''' otherwise places it at y = -2R.
	''' </summary>
	Private m_Length1 As Double
	''' <summary>
	''' Not range checked; GetLocalMesh leaves this leg out when it is zero or negative and
	''' otherwise places it at y = 2R.
	''' </summary>
	Private m_Length2 As Double
	''' <summary>
	''' Also seeds the default end thickness and thickened length, both twice this value.
	''' </summary>
	Private m_Thickness As Double
	''' <summary>
	''' Shared by both arcs in GetLocalMesh and sets the 2R vertical offset between them.
	''' </summary>
	Private m_Radius As Double
#End Region ' LOCAL CONSTANTS AND VARIABLES

#Region " CONSTRUCTION / INITIALIZATION / TERMINATION "

	''' <summary>
	''' Delegates with DoInitialize = True, so the base Initialize runs.
	''' </summary>
	Public Sub New()
		Me.New(True)
	End Sub

	''' <summary>
	''' The base is always built with False so that MyBase.Initialize runs at most once, from here,
	''' and only when DoInitialize is True.
	''' </summary>
	Public Sub New(ByVal DoInitialize As Boolean)
		MyBase.New(False)
		If DoInitialize Then
			MyBase.Initialize()
		End If
	End Sub

	''' <summary>
	''' Builds the base without initialization and then takes every value from value through
	''' InitializeMeFrom; Clone relies on this.
	''' </summary>
	Public Sub New(ByVal value As cPipeUnequalSBend)
		MyBase.New(False)
		Me.InitializeMeFrom(value)
	End Sub

	''' <summary>
	''' Copies base state first, then takes the five dimensions from another cPipeUnequalSBend; for
	''' Nothing or any other model type it applies the defaults instead.
	''' </summary>
	Protected Overrides Sub InitializeMeFrom(ByVal inValue As cModelBase)
		MyBase.InitializeMeFrom(inValue)
		Dim DoInit As Boolean = True
		If inValue IsNot Nothing Then
			Dim val As cPipeUnequalSBend = TryCast(inValue, cPipeUnequalSBend)
			If val IsNot Nothing Then
				DoInit = False
				Me.m_Diameter = val.m_Diameter
				Me.m_Length1 = val.m_Length1
				Me.m_Length2 = val.m_Length2
				Me.m_Thickness = val.m_Thickness
				Me.m_Radius = val.m_Radius
			End If
		End If
		' Defaults scale with xApp.ApproxLFactor. With a factor of 1 they give D = 12, L1 = 24, L2
		' = 36, t = 0.4 and R = 24, which pass the setter rules (0.8 < 12 < 48 and 24 > 6).
		If DoInit Then
			Name = eComponentPipes.PipeUnequalSBend.ToString
			Me.m_Image = eComponentPipes.PipeUnequalSBend.ToString
			m_Diameter = 12 * xApp.ApproxLFactor
			m_Length1 = 24 * xApp.ApproxLFactor
			m_Length2 = 36 * xApp.ApproxLFactor
			m_Thickness = 0.4 * xApp.ApproxLFactor
			m_Radius = 24 * xApp.ApproxLFactor
			' End thickening values start at twice the wall thickness: 0.8 each for the factor-1
			' defaults.
			Me.m_EndThickness = 2.0 * m_Thickness
			Me.m_ThickenedLength = 2.0 * m_Thickness

			Me.m_Category = eComponentCategories.Pipes
			' The mesh size along the length is a tenth of the shorter leg: min(24, 36) = 24 gives
			' 2.4. Equal legs take the Else branch and give the same result.
			If m_Length1 < m_Length2 Then
				Me.MeshSizeLong = 0.1 * m_Length1
			Else
				Me.MeshSizeLong = 0.1 * m_Length2
			End If
		End If
	End Sub

	''' <summary>
	''' Goes through the copy constructor, so the copy gets its base state and dimensions from
	''' InitializeMeFrom.
	''' </summary>
	Public Overrides Function Clone() As cModelBase
		Return New cPipeUnequalSBend(Me)
	End Function

#End Region

#Region " PUBLIC PROPERTIES "

	''' <summary>
	''' Hidden here and shown through cTabProperties. A value that is not strictly between 2t and 2R
	''' is ignored without notice, so with t = 0.4 and R = 24 only 0.8 &lt; D &lt; 48 is stored. To
	''' reach D = 60, first set R above 30 (for example 40), then set D.
	''' </summary>
	<System.ComponentModel.Browsable(False)>
	Public Property Diameter() As Double
		Get
			Return Me.m_Diameter
		End Get
		Set
			If [Value] > m_Thickness * 2.0 AndAlso [Value] < 2 * m_Radius Then
				Me.m_Diameter = [Value]
			End If
		End Set
	End Property

	''' <summary>
	''' Any value is stored, including zero or negative; GetLocalMesh then leaves this leg out.
	''' </summary>
	<System.ComponentModel.Browsable(False)>
	Public Property Length1() As Double
		Get
			Return Me.m_Length1
		End Get
		Set
			Me.m_Length1 = [Value]
		End Set
	End Property

	''' <summary>
	''' Stored as given, like Length1; a length of zero or less drops the second leg from the mesh.
	''' </summary>
	<System.ComponentModel.Browsable(False)>
	Public Property Length2() As Double
		Get
			Return Me.m_Length2
		End Get
		Set
			Me.m_Length2 = [Value]
		End Set
	End Property

	<System.ComponentModel.Browsable(False)>
	Public Property Thickness() As Double
		Get
			Return Me.m_Thickness
		End Get
		Set
			' Only values above zero and below half the current diameter are taken. Others are
			' rejected.
			If [Value] > 0 AndAlso [Value] < m_Diameter / 2 Then
				Me.m_Thickness = [Value]
			End If
		End Set
	End Property

	''' <summary>
	''' Accepted only above half the diameter, which mirrors the Diameter setter's upper bound: with
	''' D = 12, any R over 6 is taken. To go below D/2, shrink the diameter first; other values are
	''' dropped without notice.
	''' </summary>
	<System.ComponentModel.Browsable(False)>
	Public Property Radius() As Double
		Get
			Return Me.m_Radius
		End Get
		Set
			If [Value] > 0.5 * m_Diameter Then
				Me.m_Radius = [Value]
			End If
		End Set
	End Property
#End Region ' PUBLIC PROPERTIES

#Region " PROTECTED METHODS "

	''' <summary>
	''' Reads back what WriteSelf wrote, in the same order, and throws NotInitialized when no stream
	''' is given.
	''' </summary>
	Protected Overrides Sub ReadSelf(ByVal stream As ZenvoTia.IStreamRead)
		If stream IsNot Nothing Then
			With stream
				.ReadStart()
				Dim localClassVersion As Integer
				' The version is read before anything else; zero, negative, or values newer than
				' s_ClassVersion abort with BadFileContents.
				.Read("s_ClassVersion", localClassVersion)
				If localClassVersion <= 0 OrElse localClassVersion > s_ClassVersion Then _
					Throw New cException(cException.eType.BadFileContents)
				If localClassVersion <= 2 Then
					' Base class data follows the version tag, then (from version 2) the pipe's own fields.
					MyBase.ReadSelf(stream)
					' Version 1 data carries no pipe fields, so those fields keep their current
					' values. Loaded values go straight into the fields, so the setter range
					' checks do not apply to them.
					If localClassVersion >= 2 Then
						.Read("Diameter", m_Diameter) : .Read("Length1", m_Length1) : .Read("Length2", m_Length2) : .Read("Thickness", m_Thickness)
						.Read("Radius", m_Radius)
					End If
				Else
					Throw New cException(cException.eType.BadFileContents)
				End If
				.ReadEnd()
			End With
		Else
			Throw New cException(cException.eType.NotInitialized)
		End If
	End Sub

	''' <summary>
	''' Always stores the current s_ClassVersion, so output from here includes the pipe fields; the
	''' keys written must match the names ReadSelf reads.
	''' </summary>
	Protected Overrides Sub WriteSelf(ByVal stream As ZenvoTia.IStreamWrite)
		If stream IsNot Nothing Then
			' The write order is type name, version, base data, fields, then end. ReadSelf expects
			' exactly this sequence.
			stream.WriteStart(Me.GetType.ToString)
			stream.Write("s_ClassVersion", s_ClassVersion)
			With stream
				MyBase.WriteSelf(stream)
				.Write("Diameter", m_Diameter) : .Write("Length1", m_Length1) : .Write("Length2", m_Length2) : .Write("Thickness", m_Thickness)
				.Write("Radius", m_Radius)
				.WriteEnd()
			End With
		Else
			Throw New cException(cException.eType.NotInitialized)
		End If
	End Sub
#End Region ' PROTECTED METHODS

	''' <summary>
	''' Combines two arcs and up to two straight legs into one entity collection, and as a side
	''' effect refills m_EndPlanes with two entries.
	''' </summary>
	Protected Overrides Function GetLocalMesh() As ZENLELIX.NAUtil.Gr3D.cGMEntities
		Dim ents As New NAUtil.Gr3D.cGMEntities
		Dim arcEnts As cGMEntities
		Dim NumOnLength, NumRadial As Integer
		Dim radius As Double = Me.m_Diameter / 2
		Dim bendradius As Double = Me.m_Radius
		' The arc count uses the half-circle length R·π. For the factor-1 defaults that is 24π ≈
		' 75.4 against a mesh size of 2.4, a ratio of about 31.4, which GetLinearMeshNumber turns
		' into an element count. Both arcs reuse this count, so it must be computed before the
		' legs overwrite NumOnLength.
		NumOnLength = xMeshing.GetLinearMeshNumber(m_Radius * Math.PI, m_MeshSizeLong, 1, 100000)
		' The angular count depends on the diameter and m_NumMeshRadial, and the same value is
		' passed for both arcs and both legs.
		NumRadial = xMeshing.GetAngularMeshNumber(Me.m_Diameter, m_NumMeshRadial)
		' Meshes a 180-degree arc at the bend radius over the full 360-degree circumference, then
		' shifts it down by R.
		arcEnts = xMeshing.MeshCircularPipeInArc(radius, NumRadial, m_Radius, -90, 90, NumOnLength, Me.m_Thickness, 0, 360, 0)
		arcEnts.Move(0, -m_Radius, 0)
		ents.Add(arcEnts)

		' Built like the first arc, then rotated about Z and shifted up by R, so the two arcs sit
		' 2R apart in Y. bendradius equals m_Radius, so both arcs have the same radius and element
		' count.
		arcEnts = xMeshing.MeshCircularPipeInArc(radius, NumRadial, bendradius, -90, 90, NumOnLength, Me.m_Thickness, 0, 360, 0)
		arcEnts.Rotate(eAxisDirections.RotateZ, -1, 0)
		arcEnts.Move(0, bendradius, 0)
		ents.Add(arcEnts)

		' Each leg gets its own element count from its own length. Leg 1 is moved back by L1 in X
		' and down to y = -2R.
		If m_Length1 > 0 Then
			NumOnLength = xMeshing.GetLinearMeshNumber(m_Length1, Me.m_MeshSizeLong, 1, 100000)
			arcEnts = xMeshing.MeshCircularPipe(radius, m_Length1, NumRadial, NumOnLength, m_Thickness, 0, 360, False)
			arcEnts.Move(-m_Length1, -m_Radius * 2, 0)
			ents.Add(arcEnts)
		End If

		' Leg 2 is only shifted up to y = 2R, with no X offset.
		If m_Length2 > 0 Then
			NumOnLength = xMeshing.GetLinearMeshNumber(m_Length2, Me.m_MeshSizeLong, 1, 100000)
			arcEnts = xMeshing.MeshCircularPipe(radius, m_Length2, NumRadial, NumOnLength, m_Thickness, 0, 360, False)
			arcEnts.Move(0, bendradius * 2, 0)
			ents.Add(arcEnts)
		End If

		' Cleared first so that repeated mesh builds keep exactly two end planes instead of
		' appending more.
		m_EndPlanes.Clear()

		Dim ep As cComponentEndPlane
		ep = New cComponentEndPlane
		ep.Center = New sPoint3D(-m_Radius, -m_Length1, 0) ' location doesn't matter
		' The three points (0,0,0), (1,0,0) and (0,0,1) define the XZ plane, with its normal along
		' Y; both end planes use this same plane.
		ep.Plane = New sPlane(New sPoint3D(0, 0, 0), New sPoint3D(1, 0, 0), New sPoint3D(0, 0, 1))
		m_EndPlanes.Add(ep)

		ep = New cComponentEndPlane
		ep.Center = New sPoint3D(3 * m_Radius, m_Length2, 0) ' location doesn't matter
		ep.Plane = New sPlane(New sPoint3D(0, 0, 0), New sPoint3D(1, 0, 0), New sPoint3D(0, 0, 1))
		m_EndPlanes.Add(ep)

		Return ents
	End Function

#Region " SUB PROPERTIES "
	''' <summary>
	''' Each read builds a new list holding one cTabProperties tab bound to this component; the
	''' setter discards whatever list it receives.
	''' </summary>
	<System.ComponentModel.Browsable(False)>
	Public Overrides Property SubPropertyObjects() As System.Collections.Generic.List(Of cSubProperyObject)
		Get
			Dim lobjs As New System.Collections.Generic.List(Of cSubProperyObject)
			lobjs.Add(New cTabProperties(Me, "Properties"))
			Return lobjs
		End Get
		Set(ByVal Value As System.Collections.Generic.List(Of cSubProperyObject))
		End Set
	End Property
#End Region '' SUB PROPERTIES

#Region " NESTED DEFINITIONS "
	''' <summary>
	''' Sorter for the component itself, with an empty order list; the ordered list is in
	''' cTabProperties.PropertyNameSorter.
	''' </summary>
	Public Class PropertyNameSorter
		Inherits ZENLELIX.ZenvoTia.cPropertyNameSorterBase
		Sub New()
			MyBase.New()
			MyBase.SortOrder = New String() {}
		End Sub
	End Class

	''' <summary>
	''' MyType returns cPipeUnequalSBend, which binds description attributes built from this class
	''' to the component type.
	''' </summary>
	Public Class cDescriptionAttribute
		Inherits cDescriptionAttributeBase
		Sub New(ByVal Description As String)
			MyBase.New(Description)
		End Sub
		Protected Overrides ReadOnly Property MyType() As System.Type
			Get
				Return GetType(cPipeUnequalSBend)
			End Get
		End Property
	End Class

	''' <summary>
	''' Same binding as the description attribute, for categories, with an added Description lookup.
	''' </summary>
	Public Class cCategoryAttribute
		Inherits cCategoryAttributeBase
		Sub New(ByVal CategoryData As String)
			MyBase.New(CategoryData)
		End Sub
		Protected Overrides ReadOnly Property MyType() As System.Type
			Get
				Return GetType(cPipeUnequalSBend)
			End Get
		End Property

		Public ReadOnly Property Description() As String
			Get
				' Passes the category text and this type's full name to cI18N.GT and returns its
				' result.
				Return cI18N.GT(Category, MyType.FullName)
			End Get
		End Property
	End Class

	''' <summary>
	''' Binds display-name attributes to cPipeUnequalSBend; inside cTabProperties the nested class
	''' of the same name is used instead.
	''' </summary>
	Public Class cDisplayNameAttribute
		Inherits cDisplayNameAttributeBase
		Sub New(ByVal DisplayText As String)
			MyBase.New(DisplayText)
		End Sub
		Protected Overrides ReadOnly Property MyType() As System.Type
			Get
				Return GetType(cPipeUnequalSBend)
			End Get
		End Property
	End Class


	''' <summary>
	''' Forwards the field name, visibility flag and optional repeat flag to the base, with MyType
	''' bound to cPipeUnequalSBend.
	''' </summary>
	Public Class cUserTableAttribute
		Inherits cUserTableAttributeBase
		Sub New(ByVal DefaultUserFieldName As String, ByVal ShowField As Boolean, Optional ByVal RepeatFieldAtTableBreaks As Boolean = False)
			MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
		End Sub
		Protected Overrides ReadOnly Property MyType() As System.Type
			Get
				Return GetType(cPipeUnequalSBend)
			End Get
		End Property
	End Class

	''' <summary>
	''' Grid view of one component. Every property reads and writes through Parent, so the
	''' component's setters and their silent rejections apply to edits made here.
	''' </summary>
	<System.ComponentModel.TypeConverter(GetType(cTabProperties.PropertyNameSorter))>
	Private Class cTabProperties
		Inherits cSubProperyObjectPiping


		Private _Parent As cPipeUnequalSBend
		<Browsable(False)>
		Public Property Parent() As cPipeUnequalSBend
			Get
				Return _Parent
			End Get
			Set
				_Parent = [Value]
			End Set
		End Property
		''' <summary>
		''' Parent must be set before UpdateBrowsableProperties, which reads HaveEndThickining
		''' through Parent; reversing the order would dereference Nothing.
		''' </summary>
		Sub New(ByVal inObj As cPipeUnequalSBend, ByVal inCap As String)
			Parent = inObj
			Caption = inCap
			Me.UpdateBrowsableProperties()
		End Sub

		''' <summary>
		''' Name to identify the component in the sub model.
		''' </summary>
		<Browsable(True), [ReadOnly](False)>
		<ZenvoTia.cModelNamed.cCategoryAttribute("General\4"), cDisplayNameAttribute("Name")>
		<ZenvoTia.cModelNamed.cDescriptionAttribute("Name to identify the component in the sub model.")>
		Public Overrides Property Name() As String
			Get
				Return Me.Parent.Name
			End Get
			Set
				Me.Parent.Name = Value
			End Set
		End Property
		''' <summary>
		''' Uses the component model ShouldSerialize naming convention. Returning False reports that
		''' the value needs no persisting, so a PropertyGrid does not mark it as changed; the
		''' methods below follow the same pattern.
		''' </summary>
		Private Function ShouldSerializeName() As Boolean
			Return False
		End Function
		''' <summary>
		''' Diameter of the pipe. Limited by the pipe thickness, and bend radius.
		''' </summary>		
		<Browsable(True), [ReadOnly](False)>
		<ZenvoTia.cModelNamed.cCategoryAttribute("Dimensions\2"), cDisplayNameAttribute("Diameter, D")>
		<ZenvoTia.cModelNamed.cDescriptionAttribute("Diameter of the pipe. Limited by the pipe thickness, and bend radius.")>
		<System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
		Public Property Diameter() As Double
			Get
				Return Me.Parent.Diameter
			End Get
			Set
				Me.Parent.Diameter = Value
			End Set
		End Property
		Private Function ShouldSerializeDiameter() As Boolean
			Return False
		End Function
		''' <summary>
		''' Length of the first segment.
		''' </summary>		
		<Browsable(True), [ReadOnly](False)>
		<ZenvoTia.cModelNamed.cCategoryAttribute("Dimensions\2"), cDisplayNameAttribute("Length, L1")>
		<ZenvoTia.cModelNamed.cDescriptionAttribute("Length of the first segment.")>
		<System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
		Public Property Length1() As Double
			Get
				Return Me.Parent.Length1
			End Get
			Set
				Me.Parent.Length1 = Value
			End Set
		End Property
		Private Function ShouldSerializeLength1() As Boolean
			Return False
		End Function
		''' <summary>
		''' Length of the second segment.
		''' </summary>		
		<Browsable(True), [ReadOnly](False)>
		<ZenvoTia.cModelNamed.cCategoryAttribute("Dimensions\2"), cDisplayNameAttribute("Length, L2")>
		<ZenvoTia.cModelNamed.cDescriptionAttribute("Length of the second segment.")>
		<System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
		Public Property Length2() As Double
			Get
				Return Me.Parent.Length2
			End Get
			Set
				Me.Parent.Length2 = Value
			End Set
		End Property
		Private Function ShouldSerializeLength2() As Boolean
			Return False
		End Function

		''' <summary>
		''' Thickness of the pipe. Limited by the diameter.
		''' </summary>		
		<Browsable(True), [ReadOnly](False)>
		<ZenvoTia.cModelNamed.cCategoryAttribute("Dimensions\2"), cDisplayNameAttribute("Pipe Thickness")>
		<ZenvoTia.cModelNamed.cDescriptionAttribute("Thickness of the pipe. Limited by the diameter.")>
		<System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
		Public Property Thickness() As Double
			Get
				Return Me.Parent.Thickness
			End Get
			Set
				Me.Parent.Thickness = Value
			End Set
		End Property
		Private Function ShouldSerializeThickness() As Boolean
			Return False
		End Function
		''' <summary>
		''' Radius of the bend. Limited by pipe diameter.
		''' </summary>		
		<Browsable(True), [ReadOnly](False)>
		<ZenvoTia.cModelNamed.cCategoryAttribute("Dimensions\2"), cDisplayNameAttribute("Radius, R")>
		<ZenvoTia.cModelNamed.cDescriptionAttribute("Radius of the bend. Limited by pipe diameter.")>
		<System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
		Public Property Radius() As Double
			Get
				Return Me.Parent.Radius
			End Get
			Set
				Me.Parent.Radius = Value
			End Set
		End Property
		Private Function ShouldSerializeRadius() As Boolean
			Return False
		End Function

		''' <summary>
		''' Number of radial meshes. Must be at least 4 but not more than 64.
		''' </summary>		
		<Browsable(True), [ReadOnly](False)>
		<ZenvoTia.cModelNamed.cCategoryAttribute("Meshing Options\1"), cDisplayNameAttribute("Number of Radial Meshes")>
		<ZenvoTia.cModelNamed.cDescriptionAttribute("Number of radial meshes. Must be at least 4 but not more than 64.")>
		<System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
		Public Property NumMeshRadial() As Integer
			Get
				Return Me.Parent.NumMeshRadial
			End Get
			Set
				Me.Parent.NumMeshRadial = Value
			End Set
		End Property
		Private Function ShouldSerializeNumMeshRadial() As Boolean
			Return False
		End Function

		''' <summary>
		''' Mesh size along length. Default is 10% of length L1 or L2, whichever is less.
		''' </summary>		
		<Browsable(True), [ReadOnly](False)>
		<ZenvoTia.cModelNamed.cCategoryAttribute("Meshing Options\1"), cDisplayNameAttribute("Mesh Size Along Length")>
		<ZenvoTia.cModelNamed.cDescriptionAttribute("Mesh size along length. Default is 10% of length L1 or L2, whichever is less.")>
		<System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
		Public Property MeshSizeLong() As Double
			Get
				Return Me.Parent.MeshSizeLong
			End Get
			Set
				Me.Parent.MeshSizeLong = Value
			End Set
		End Property
		Private Function ShouldSerializeMeshSizeLong() As Boolean
			Return False
		End Function
		''' <summary>
		''' Has end thickening.
		''' </summary>		
		<Browsable(False), [ReadOnly](False)>
		<ZenvoTia.cModelNamed.cCategoryAttribute("Meshing Options\1"), cDisplayNameAttribute("Has End Thickening")>
		<ZenvoTia.cModelNamed.cDescriptionAttribute("Has end thickening.")>
		<System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), System.ComponentModel.TypeConverter(GetType(cYesNoTypeConverter)), cUnit(cDisplayUnit.eType.DU_YesNo)>
		Public Property HaveEndThickining() As Boolean
			Get
				Return Me.Parent.HaveEndThickining
			End Get
			Set
				Me.Parent.HaveEndThickining = Value
			End Set
		End Property
		Private Function ShouldSerializeHaveEndThickining() As Boolean
			Return False
		End Function

		''' <summary>
		''' End thickness.
		''' </summary>		
		<Browsable(False), [ReadOnly](False)>
		<ZenvoTia.cModelNamed.cCategoryAttribute("Meshing Options\1"), cDisplayNameAttribute("End Thickness")>
		<ZenvoTia.cModelNamed.cDescriptionAttribute("End thickness.")>
		<System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
		Public Property EndThickness() As Double
			Get
				Return Me.Parent.EndThickness
			End Get
			Set
				Me.Parent.EndThickness = Value
			End Set
		End Property
		Private Function ShouldSerializeEndThickness() As Boolean
			Return False
		End Function

		''' <summary>
		''' Thickened length.
		''' </summary>		
		<Browsable(False), [ReadOnly](False)>
		<ZenvoTia.cModelNamed.cCategoryAttribute("Meshing Options\1"), cDisplayNameAttribute("Thickened Length")>
		<ZenvoTia.cModelNamed.cDescriptionAttribute("Thickened length.")>
		<System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
		Public Property ThickenedLength() As Double
			Get
				Return Me.Parent.ThickenedLength
			End Get
			Set
				Me.Parent.ThickenedLength = Value
			End Set
		End Property
		Private Function ShouldSerializeThickenedLength() As Boolean
			Return False
		End Function
		''' <summary>
		''' EndThickness and ThickenedLength are declared Browsable(False) and are made visible only
		''' while HaveEndThickining is True. The tab constructor calls this once.
		''' </summary>
		Friend Overrides Sub UpdateBrowsableProperties()
			MyBase.UpdateBrowsableProperties()
			If Me.HaveEndThickining Then
				Me.SetBrowsable("EndThickness", True)
				Me.SetBrowsable("ThickenedLength", True)
			Else
				Me.SetBrowsable("EndThickness", False)
				Me.SetBrowsable("ThickenedLength", False)
			End If
		End Sub
		''' <summary>
		''' Shadows the outer cDisplayNameAttribute inside cTabProperties, so the display-name
		''' attributes on these properties resolve to this class and report cTabProperties as their
		''' type.
		''' </summary>
		Public Class cDisplayNameAttribute
			Inherits cDisplayNameAttributeBase
			Sub New(ByVal DisplayText As String)
				MyBase.New(DisplayText)
			End Sub
			Protected Overrides ReadOnly Property MyType() As System.Type
				Get
					Return GetType(cTabProperties)
				End Get
			End Property
		End Class

		''' <summary>
		''' Orders the ten grid properties, from Diameter to ThickenedLength; Name is not in the
		''' list. Each name comes from a lambda rather than a string literal, so renaming a property
		''' breaks the build instead of dropping it from the order without notice.
		''' </summary>
		Public Class PropertyNameSorter
			Inherits ZENLELIX.ZenvoTia.cPropertyNameSorterBase
			Sub New()
				MyBase.New()
				MyBase.SortOrder = New String() {GetPropertyName(Of cTabProperties, Double)( _
						 Function(obj) obj.Diameter), _
						GetPropertyName(Of cTabProperties, Double)( _
						 Function(obj) obj.Length1), _
						GetPropertyName(Of cTabProperties, Double)( _
						 Function(obj) obj.Length2), _
						GetPropertyName(Of cTabProperties, Double)( _
						 Function(obj) obj.Thickness), _
						GetPropertyName(Of cTabProperties, Double)( _
						 Function(obj) obj.Radius), _
						GetPropertyName(Of cTabProperties, Integer)( _
						 Function(obj) obj.NumMeshRadial), _
						GetPropertyName(Of cTabProperties, Double)( _
						 Function(obj) obj.MeshSizeLong), _
						GetPropertyName(Of cTabProperties, Boolean)( _
						 Function(obj) obj.HaveEndThickining), _
						 GetPropertyName(Of cTabProperties, Double)( _
						 Function(obj) obj.EndThickness), _
						 GetPropertyName(Of cTabProperties, Double)( _
						 Function(obj) obj.ThickenedLength)}
			End Sub
		End Class

	End Class
#End Region '' NESTED DEFINITIONS
End Class
#End Region ' CLASS DEFINITION
