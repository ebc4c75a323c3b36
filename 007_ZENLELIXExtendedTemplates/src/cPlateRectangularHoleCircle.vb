' Defines a template plate component: a rectangular plate with a circular hole at its centre, with
' a thickness and mesh controls, plus a list type that holds template components. A new plate
' either copies another plate's fields or gets default sizes scaled by xApp.ApproxLFactor, and the
' setters keep the hole diameter below both plate sides. ReadSelf and WriteSelf store the fields
' in one fixed order behind a class version number. GetLocalMesh turns the sizes into element
' counts for xMeshing. The nested cTabProperties object, built fresh by SubPropertyObjects, shows
' the fields in a property grid by forwarding each get and set to the parent plate, so the
' parent's checks still apply.
Imports System.ComponentModel
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil
Imports ZENLELIX.NAUtil.Gr3D
#Region " cPlateRectangleHoleCircle "

<cClassID("7247b710-c5ea-4f01-b920-6c710ff4b033")>
<TypeConverter(GetType(cPlateRectangleHoleCircle.PropertyNameSorter))>
Public Class cPlateRectangleHoleCircle
	Inherits cTemplateComponent

#Region " Shared Region "

	''' <summary>
	''' Written by WriteSelf. ReadSelf rejects a stored version of zero or less, or one above this
	''' value.
	''' </summary>
	Private Const s_ClassVersion As Integer = 2

#End Region

#Region " Data Region "

	''' <summary>
	''' Hole radius. The Radius setter only accepts values where 2 * radius &lt; Min(width, height).
	''' The Width and Height setters only accept values greater than the diameter, so the hole
	''' always fits strictly inside the plate.
	''' </summary>
	Private m_Radius As Double
	Private m_Width As Double
	Private m_Height As Double
	Private m_Thickness As Double
	''' <summary>
	''' Target element sizes along width and height. GetLocalMesh converts them into element counts.
	''' </summary>
	Private m_MaxMeshSizeW As Double
	Private m_MaxMeshSizeH As Double

#End Region

#Region " Constructor / Destructor / Clone / InitilaizeMeFrom "

	Public Sub New()
		Me.New(True)
	End Sub
	''' <summary>
	''' Passing False skips Initialize, so the fields keep their zero defaults until they are set or
	''' read from a stream.
	''' </summary>
	Public Sub New(ByVal DoInitialize As Boolean)
		MyBase.New(False)
		If DoInitialize Then Initialize()
	End Sub
	''' <summary>
	''' Copy constructor used by Clone. It copies the base data first, then this plate's fields,
	''' through InitializeMeFrom.
	''' </summary>
	Public Sub New(value As cPlateRectangleHoleCircle)
		MyBase.New(False)
		InitializeMeFrom(value)
	End Sub

	''' <summary>
	''' The base data is copied first. The six plate fields are copied only when inValue is a plate.
	''' When inValue is Nothing or another type, defaults are set instead.
	''' </summary>
	Protected Overrides Sub InitializeMeFrom(inValue As cModelBase)
		MyBase.InitializeMeFrom(inValue)
		Dim doingmyinitialization = True
		If Not inValue Is Nothing Then
			Dim cinst = TryCast(inValue, cPlateRectangleHoleCircle)
			If Not cinst Is Nothing Then
				doingmyinitialization = False
				m_Radius = cinst.m_Radius
				m_Width = cinst.m_Width
				m_Height = cinst.m_Height
				m_Thickness = cinst.m_Thickness
				m_MaxMeshSizeW = cinst.m_MaxMeshSizeW
				m_MaxMeshSizeH = cinst.m_MaxMeshSizeH
			End If
		End If

		If doingmyinitialization Then
			Name = eComponentPlatesRectangular.PlateRectangleHoleCircle.ToString()
			m_Image = eComponentPlatesRectangular.PlateRectangleHoleCircle.ToString()

			' Example with ApproxLFactor = 1: radius 6, width 24, height 16, thickness 1. The
			' diameter of 12 is below the smaller side of 16, so the defaults obey the same rule
			' the setters enforce.
			m_Radius = 6 * xApp.ApproxLFactor
			m_Width = 24 * xApp.ApproxLFactor
			m_Height = 16 * xApp.ApproxLFactor
			m_Thickness = 1 * xApp.ApproxLFactor
			' Sets the mesh sizes through the properties, which accept any value. With factor 1
			' this gives 2.4 along the width and 1.6 along the height.
			MaxMeshSizeW = m_Width * 0.1
			MaxMeshSizeH = m_Height * 0.1
			m_NumMeshRadial = 2
			m_Category = eComponentCategories.PlatesRect

		End If
	End Sub

	Public Overrides Function Clone() As cModelBase
		Return New cPlateRectangleHoleCircle(Me)
	End Function

#End Region

#Region " Public Properties "

	<Browsable(False)>
	Public ReadOnly Property Diameter() As Double
		Get
			' Derived from the radius each time it is read; there is no separate field.
			Return m_Radius * 2
		End Get
	End Property

	<Browsable(False)>
	Public Property Width() As Double
		Get
			Return m_Width
		End Get
		Set(Value As Double)
			' The value must be strictly greater than the diameter, or it is ignored without an
			' error. Example: with radius 6, setting 12 keeps the old width and setting 13 is
			' stored.
			If Value > Diameter Then
				m_Width = Value
			End If
		End Set
	End Property
	<Browsable(False)>
	Public Property Height() As Double
		Get
			Return m_Height
		End Get
		Set(Value As Double)
			If Value > Diameter Then
				m_Height = Value
			End If
		End Set
	End Property
	<Browsable(False)>
	Public Property Radius() As Double
		Get

			Return m_Radius
		End Get
		Set(Value As Double)
			' Both sides are checked because the hole sits in the centre. Example: with width 24
			' and height 16, radius 7.9 is accepted (15.8 < 16), while 8 is ignored and the old
			' radius stays.
			Dim hdim = Math.Min(m_Width, m_Height)
			If Value * 2 < hdim Then
				m_Radius = Value
			End If
		End Set
	End Property
	<Browsable(False)>
	Public Property Thickness() As Double
		Get
			Return m_Thickness
		End Get
		Set(Value As Double)
			m_Thickness = Value
		End Set
	End Property
	<Browsable(False)>
	Public Property MaxMeshSizeW() As Double
		Get
			Return m_MaxMeshSizeW
		End Get
		Set(Value As Double)
			m_MaxMeshSizeW = Value
		End Set
	End Property
	<Browsable(False)>
	Public Property MaxMeshSizeH() As Double
		Get
			Return m_MaxMeshSizeH
		End Get
		Set(Value As Double)
			m_MaxMeshSizeH = Value
		End Set
	End Property

#End Region

#Region " Read / Write Functions "

	''' <summary>
	''' Reads the data in exactly the order WriteSelf writes it: version, base data, then the six
	''' plate fields. The fields are assigned directly, so the setter checks do not run on read.
	''' </summary>
	Protected Overrides Sub ReadSelf(stream As IStreamRead)
		If stream Is Nothing Then Throw New cException(cException.eType.InvalidStream)
		With stream
			.ReadStart()
			Dim In_ClassVersion As Integer
			.Read("s_ClassVersion", In_ClassVersion)

			If In_ClassVersion <= 0 OrElse In_ClassVersion > s_ClassVersion Then
				Throw New cException(cException.eType.UnknownVersion)
			End If

			If In_ClassVersion <= 2 Then
				' The version number, the base-class data and (from version 2) the plate's own
				' fields are read here, in the same order WriteSelf writes them; a change on one
				' side needs the same change on the other.
				MyBase.ReadSelf(stream)
				' A version 1 stream holds only the base data, so the plate fields keep whatever
				' values they had before the read.
				If In_ClassVersion >= 2 Then
					.Read("Radius", m_Radius) : .Read("Width", m_Width) : .Read("Height", m_Height) : .Read("Thickness", m_Thickness)
					.Read("MaxMeshSizeW", m_MaxMeshSizeW) : .Read("MaxMeshSizeH", m_MaxMeshSizeH)
				End If
			Else
				Throw New cException(cException.eType.UnknownVersion)
			End If
			' Closes the block opened by ReadStart.
			.ReadEnd()
		End With
	End Sub

	''' <summary>
	''' Opens a block tagged with the runtime type name and writes the current version before the
	''' base data, so ReadSelf can check the version before reading anything else.
	''' </summary>
	Protected Overrides Sub WriteSelf(stream As IStreamWrite)
		If stream Is Nothing Then Throw New cException(cException.eType.InvalidStream)
		stream.WriteStart(Me.GetType().ToString())
		stream.Write("s_ClassVersion", s_ClassVersion)

		With stream
			MyBase.WriteSelf(stream)
			.Write("Radius", m_Radius) : .Write("Width", m_Width) : .Write("Height", m_Height) : .Write("Thickness", m_Thickness)
			.Write("MaxMeshSizeW", m_MaxMeshSizeW) : .Write("MaxMeshSizeH", m_MaxMeshSizeH)
			.WriteEnd()
		End With
	End Sub

#End Region

#Region " Overrides "

	''' <summary>
	''' The element counts come from xMeshing.GetLinearMeshNumber, using each side length and its
	''' mesh size, with 2 and 100000 as the last two arguments. The radial count is passed through
	''' unchanged. The hole radius, thickness and close-hole flag go straight to the mesher.
	''' </summary>
	Protected Overrides Function GetLocalMesh() As cGMEntities
		' Meshing
		Dim mshX = xMeshing.GetLinearMeshNumber(m_Width, MaxMeshSizeW, 2, 100000)
		Dim mshY = xMeshing.GetLinearMeshNumber(m_Height, MaxMeshSizeH, 2, 100000)
		Dim mshR = m_NumMeshRadial
		Return xMeshing.MeshRectangleWithCircleHoleInCenter(m_Width, m_Height, m_Radius, _
			mshX, mshY, mshR, m_Thickness,
			 m_CloseHole)
	End Function

#End Region

#Region " Property Sort "

	''' <summary>
	''' The sort order is empty because the grid shows this plate's properties through
	''' cTabProperties, which sets its own order.
	''' </summary>
	Public Class PropertyNameSorter
		Inherits cPropertyNameSorterBase
		Public Sub New()
			'Give this class the current sort sequence 
			SortOrder = {}
		End Sub
	End Class

#End Region

	''' <summary>
	''' This and the next three attribute classes differ from their base classes only in MyType,
	''' which returns the plate type.
	''' </summary>
	Public Class cDescriptionAttribute
		Inherits cDescriptionAttributeBase
		Public Sub New(ByVal Description As String)
			MyBase.New(Description)
		End Sub
		Protected Overrides ReadOnly Property MyType As Type
			Get
				Return GetType(cPlateRectangleHoleCircle)
			End Get
		End Property
	End Class

	Public Class cCategoryAttribute
		Inherits cCategoryAttributeBase
		Public Sub New(ByVal CategoryData As String)
			MyBase.new(CategoryData)
		End Sub
		Protected Overrides ReadOnly Property MyType As Type
			Get
				Return GetType(cPlateRectangleHoleCircle)
			End Get
		End Property
		''' <summary>
		''' Looks up the Category text through cI18N.GT, keyed by the full name of the plate type.
		''' </summary>
		Public ReadOnly Property Description As String
			Get
				Return cI18N.GT(Category, MyType.FullName)
			End Get
		End Property
	End Class

	Public Class cDisplayNameAttribute
		Inherits cDisplayNameAttributeBase
		Public Sub New(ByVal DisplayText As String)
			MyBase.New(DisplayText)
		End Sub
		Protected Overrides ReadOnly Property MyType As Type
			Get
				Return GetType(cPlateRectangleHoleCircle)
			End Get
		End Property
	End Class

	Public Class cUserTableAttribute
		Inherits cUserTableAttributeBase
		Public Sub New(ByVal DefaultUserFieldName As String, ByVal ShowField As Boolean, Optional ByVal RepeatFieldAtTableBreaks As Boolean = False)
			MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
		End Sub
		Protected Overrides ReadOnly Property MyType As Type
			Get
				Return GetType(cPlateRectangleHoleCircle)
			End Get
		End Property
	End Class

	''' <summary>
	''' Property-grid view of one plate. It stores nothing itself; each property reads and writes
	''' the plate held in Parent.
	''' </summary>
	<TypeConverter(GetType(cTabProperties.PropertyNameSorter))>
	Private Class cTabProperties
		Inherits cSubProperyObjectPiping

		Private _Parent As cPlateRectangleHoleCircle
		<Browsable(False)>
		Public Property Parent() As cPlateRectangleHoleCircle
			Get
				Return _Parent
			End Get
			Set(Value As cPlateRectangleHoleCircle)
				_Parent = Value
			End Set
		End Property

		''' <summary>
		''' Parent is assigned before UpdateBrowsableProperties runs, so anything it reads already
		''' sees the plate.
		''' </summary>
		Public Sub New(inObj As cPlateRectangleHoleCircle, inCap As String)
			Parent = inObj
			Caption = inCap
			UpdateBrowsableProperties()
		End Sub

#Region "General"

		<Browsable(True)>
		<[ReadOnly](False)>
		<cCategoryAttribute("General\4")>
		<cDisplayNameAttribute("Name")>
		<cDescriptionAttribute("Name to identify the component in the sub model.")>
		Public Overrides Property Name() As String
			Get
				Return Parent.Name
			End Get
			Set(Value As String)
				Parent.Name = Value
			End Set
		End Property
		''' <summary>
		''' Following the designer's ShouldSerialize convention, returning False makes the grid
		''' treat the value as not changed from default. Every property below does the same.
		''' </summary>
		Private Function ShouldSerializeName() As Boolean
			Return False
		End Function

		<Browsable(True)>
		<[ReadOnly](False)>
		<cCategoryAttribute("General\4")>
		<cDisplayNameAttribute("Close Hole")>
		<cDescriptionAttribute("Close the hole with mesh.")>
		<Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
		<TypeConverter(GetType(cYesNoTypeConverter))>
		<cUnit(cDisplayUnit.eType.NONE)>
		Public Property CloseHole() As Boolean
			Get
				' Reads and writes the plate's field directly, with no check. GetLocalMesh passes
				' it to the mesher.
				Return Parent.m_CloseHole
			End Get
			Set(Value As Boolean)
				Parent.m_CloseHole = Value
			End Set
		End Property
		Private Function ShouldSerializeCloseHole() As Boolean
			Return False
		End Function

#End Region


#Region " Dimensions "

		<Browsable(True)>
		<[ReadOnly](False)>
		<cCategoryAttribute("Dimensions\2")>
		<cDisplayNameAttribute("Width, W")>
		<cDescriptionAttribute("Width of the plate. Limited by the radius.")>
		<Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
		<TypeConverter(GetType(cGlobalConverter))>
		Public Property Width() As Double
			Get
				Return Parent.Width
			End Get
			Set(Value As Double)
				' Goes through the plate's Width setter, so a width not greater than the hole
				' diameter is dropped silently and the grid shows the old value again.
				Parent.Width = Value
			End Set
		End Property
		Private Function ShouldSerializeWidth() As Boolean
			Return False
		End Function
		<Browsable(True)>
		<[ReadOnly](False)>
		<cCategoryAttribute("Dimensions\2")>
		<cDisplayNameAttribute("Height, H")>
		<cDescriptionAttribute("Height of the plate. Limited by the radius.")>
		<Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
		<TypeConverter(GetType(cGlobalConverter))>
		Public Property Height() As Double
			Get
				Return Parent.Height
			End Get
			Set(Value As Double)
				Parent.Height = Value
			End Set
		End Property
		Private Function ShouldSerializeHeight() As Boolean
			Return False
		End Function

		<Browsable(True)>
		<[ReadOnly](False)>
		<cCategoryAttribute("Dimensions\2")>
		<cDisplayNameAttribute("Radius, R")>
		<cDescriptionAttribute("Radius of the hole. Limited by the width and height.")>
		<Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
		<TypeConverter(GetType(cGlobalConverter))>
		Public Property Radius() As Double
			Get
				Return Parent.Radius
			End Get
			Set(Value As Double)
				' Goes through the plate's Radius setter, so a radius whose diameter is not below
				' the smaller side is dropped silently.
				Parent.Radius = Value
			End Set
		End Property
		Private Function ShouldSerializeRadius() As Boolean
			Return False
		End Function
		<Browsable(True)> _
		<[ReadOnly](False)> _
		<cCategoryAttribute("Dimensions\2")> _
		<cDisplayNameAttribute("Plate Thickness")> _
		<cDescriptionAttribute("Thickness of the plate.")> _
		<Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))> _
		<TypeConverter(GetType(cGlobalConverter))> _
		Public Property Thickness() As Double
			Get
				Return Parent.Thickness
			End Get
			Set(ByVal Value As Double)
				Parent.Thickness = Value
			End Set
		End Property
		Private Function ShouldSerializeThickness() As Boolean
			Return False
		End Function

#End Region


#Region " Meshing Options "

		<Browsable(True)>
		<[ReadOnly](False)>
		<cCategoryAttribute("Meshing Options\1")>
		<cDisplayNameAttribute("Mesh Size Along Width")>
		<cDescriptionAttribute("Mesh size along width. Default is 10% of plate width, W.")>
		<Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
		<TypeConverter(GetType(cGlobalConverter))>
		Public Property MaxMeshSizeW() As Double
			Get
				Return Parent.MaxMeshSizeW
			End Get
			Set(Value As Double)
				Parent.MaxMeshSizeW = Value
			End Set
		End Property
		Private Function ShouldSerializeMaxMeshSizeW() As Boolean
			Return False
		End Function

		<Browsable(True)>
		<[ReadOnly](False)>
		<cCategoryAttribute("Meshing Options\1")>
		<cDisplayNameAttribute("Mesh Size Along Height")>
		<cDescriptionAttribute("Mesh size along height. Default is 10% of plate height, H.")>
		<Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
		<TypeConverter(GetType(cGlobalConverter))>
		Public Property MaxMeshSizeH() As Double
			Get
				Return Parent.MaxMeshSizeH
			End Get
			Set(Value As Double)
				Parent.MaxMeshSizeH = Value
			End Set
		End Property
		Private Function ShouldSerializeMaxMeshSizeH() As Boolean
			Return False
		End Function

		<Browsable(True)>
		<[ReadOnly](False)>
		<cCategoryAttribute("Meshing Options\1")>
		<cDisplayNameAttribute("Meshes Outside Hole")>
		<cDescriptionAttribute("Number of mesh outside the hole.")>
		<Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
		<TypeConverter(GetType(cGlobalConverter))>
		Public Property NumMeshRadial() As Integer
			Get
				' Forwards to the plate's NumMeshRadial property, which GetLocalMesh reads through
				' m_NumMeshRadial.
				Return Parent.NumMeshRadial
			End Get
			Set(Value As Integer)
				Parent.NumMeshRadial = Value
			End Set
		End Property
		Private Function ShouldSerializeNumMeshRadial() As Boolean
			Return False
		End Function

#End Region


		Friend Overrides Sub UpdateBrowsableProperties()
			MyBase.UpdateBrowsableProperties()
		End Sub
		''' <summary>
		''' Inside cTabProperties, the name cDisplayNameAttribute resolves to this nested class, so
		''' the display names above report cTabProperties as MyType. The category and description
		''' attributes still resolve to the plate's classes.
		''' </summary>
		Public Class cDisplayNameAttribute
			Inherits cDisplayNameAttributeBase
			Public Sub New(ByVal DisplayText As String)
				MyBase.New(DisplayText)
			End Sub
			Protected Overrides ReadOnly Property MyType As Type
				Get
					Return GetType(cTabProperties)
				End Get
			End Property
		End Class
		''' <summary>
		''' Order in the grid: name and close-hole flag first, then the four dimensions, then the
		''' radial count and the two mesh sizes.
		''' </summary>
		Public Class PropertyNameSorter
			Inherits cPropertyNameSorterBase
			Public Sub New()
				'Give this class the current sort sequence
				SortOrder = {GetPropertyName(Of cTabProperties, String)(Function(obj) obj.Name),
				 GetPropertyName(Of cTabProperties, Boolean)(Function(obj) obj.CloseHole),
				GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Width),
				 GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Height),
				 GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Radius),
				 GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Thickness),
				 GetPropertyName(Of cTabProperties, Integer)(Function(obj) obj.NumMeshRadial),
				 GetPropertyName(Of cTabProperties, Integer)(Function(obj) obj.NumMeshRadial),
				 GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.MaxMeshSizeW),
				 GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.MaxMeshSizeH)}
			End Sub
		End Class
	End Class

	''' <summary>
	''' A new list holding a single tab is built on every read. Assigning a list has no effect.
	''' </summary>
	<Browsable(False)>
	Public Overrides Property SubPropertyObjects() As List(Of cSubProperyObject)
		Get
			Dim objects As New List(Of cSubProperyObject)
			objects.Add(New cTabProperties(Me, "Properties"))
			Return objects
		End Get
		Set(Value As List(Of cSubProperyObject))

		End Set
	End Property
End Class


#End Region

#Region " cTemplateComponents "

''' <summary>
''' List of template components with helpers for counting by type, finding names and copying.
''' </summary>
Public Class cTemplateComponents
	Inherits List(Of cTemplateComponent)

	Public Sub New()
	End Sub

	''' <summary>
	''' Counts only items whose runtime type is exactly the type of inObj; subclasses do not match.
	''' An empty list gives 0.
	''' </summary>
	Public Function GetObjectCount(ByVal inObj As cTemplateComponent) As Integer
		Dim count As Integer = 0
		Dim i As Integer = 0
		While i < Me.Count
			If Me.Item(i).GetType Is inObj.GetType Then
				count += 1
			End If
			i += 1
		End While
		Return count
	End Function
	''' <summary>
	''' Stops at the first item whose Name equals inName. An empty list gives False.
	''' </summary>
	Public Function NameExists(ByVal inName As String) As Boolean
		Dim i As Integer = 0
		While i < Me.Count
			If Me.Item(i).Name = inName Then
				Return True
			End If
			i += 1
		End While
		Return False
	End Function
	''' <summary>
	''' Builds a new list in the same order, calling Clone on each item and casting the result back
	''' to cTemplateComponent.
	''' </summary>
	Public Function Clone() As cTemplateComponents
		Dim values As New cTemplateComponents()
		Dim i As Integer = 0
		While i < Count
			Dim value = CType(Me.Item(i).Clone, cTemplateComponent)
			values.Add(value)
			i += 1
		End While
		Return values
	End Function
End Class

#End Region
