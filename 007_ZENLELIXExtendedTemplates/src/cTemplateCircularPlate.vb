' Defines two plate template components: a circular plate with a concentric circular hole, and a
' circular plate with a centred rectangular hole. Each class gets its default or copied dimensions
' in InitializeMeFrom and stores them with a versioned ReadSelf/WriteSelf pair that must stay in
' step. Each class builds its shell mesh in GetLocalMesh from the current field values.
' Property-grid edits go through a private cTabProperties wrapper whose properties forward to the
' parent's setters, and those setters drop values that would break the geometry. The nested
' attribute classes return the owning type from MyType, so their inherited bases are tied to that
' class.
Imports System.ComponentModel
Imports ZENLELIX.ZenvoTia

<TypeConverter(GetType(cPlateCircleHoleCircle.PropertyNameSorter))> <cClassID("bfeffde5-544a-4463-9054-d742771474d3")>
Public Class cPlateCircleHoleCircle : Inherits ZENLELIX.ExtendedTemplates.cTemplateComponent

    ''' <summary>
    ''' Version written by WriteSelf and checked by ReadSelf; raising it needs a matching branch in
    ''' ReadSelf.
    ''' </summary>
    Const s_ClassVersion As Integer = 2
    ''' <summary>
    ''' Radius of the hole; the outer plate radius is not stored but derived as m_Radius + m_Wall.
    ''' </summary>
    Private m_Radius As Double
    ''' <summary>
    ''' Radial width of the ring between hole and outer edge.
    ''' </summary>
    Private m_Wall As Double
    Private m_Thickness As Double


#Region "  Constructors  "
    ''' <summary>
    ''' The default constructor runs full initialization through the Boolean overload.
    ''' </summary>
    Sub New()
        Me.New(True)
    End Sub

    ''' <summary>
    ''' The base is built with False so it skips its own setup, and Initialize runs here only when
    ''' asked; the copy constructor takes the other path and fills fields from a source instead.
    ''' </summary>
    Sub New(ByVal DoInitialize As Boolean)
        MyBase.New(False)
        If (DoInitialize) Then
            Initialize()
        End If
    End Sub
    'Copy constructor.
    Sub New(ByVal value As cPlateCircleHoleCircle)
        ' No Initialize call here: InitializeMeFrom below sets every field from the source, which
        ' also makes this the constructor Clone relies on.
        MyBase.New(False)
        Me.InitializeMeFrom(value)
    End Sub

    Protected Overrides Sub InitializeMeFrom(ByVal inValue As ZENLELIX.ZenvoTia.cModelBase)
        ' Base fields are copied or defaulted first, so the defaults below can overwrite Name and
        ' the base mesh and thickness fields.
        MyBase.InitializeMeFrom(inValue)
        Dim ic = inValue

        Dim DoDefault = True
        If (ic IsNot Nothing) Then
            ' TryCast yields Nothing for any other component type, so a source of a different type
            ' gets defaults for this class's fields, as a Nothing source does.
            Dim aspCircleHoleRing = TryCast(ic, cPlateCircleHoleCircle)
            If (aspCircleHoleRing IsNot Nothing) Then
                DoDefault = False
                'Initialize from procced info.


                m_Radius = aspCircleHoleRing.m_Radius
                m_Wall = aspCircleHoleRing.m_Wall
                m_Thickness = aspCircleHoleRing.m_Thickness


            End If
        End If



        ' Defaults in units scaled by xApp.ApproxLFactor: hole radius 12, wall 4 (outer radius
        ' 16), thickness 1.6.
        If (DoDefault) Then
            'Set default parameters
            Me.Name = ZENLELIX.ExtendedTemplates.eComponentPlatesCircular.PlateCircleHoleCircle.ToString()
            m_Image = ZENLELIX.ExtendedTemplates.eComponentPlatesCircular.PlateCircleHoleCircle.ToString()

            m_Radius = 12 * xApp.ApproxLFactor
            m_Wall = 4 * xApp.ApproxLFactor
            m_Thickness = 1.6 * xApp.ApproxLFactor
            ' End thickness and thickened length both start at twice the plate thickness, 3.2 with
            ' the default thickness.
            m_EndThickness = 2 * m_Thickness
            m_ThickenedLength = 2 * m_Thickness


            ' Diameter times 0.1, i.e. 20% of the hole radius: 12 gives a default mesh size of 2.4
            ' (times the length factor).
            m_MaxMeshSizeAve = m_Radius * 2 * 0.1
            m_Category = eComponentCategories.PlatesCircular
        End If
    End Sub

    ''' <summary>
    ''' Clone goes through the copy constructor, so it copies exactly what InitializeMeFrom copies.
    ''' </summary>
    Public Overrides Function Clone() As ZENLELIX.ZenvoTia.cModelBase
        Return New cPlateCircleHoleCircle(Me)
    End Function
#End Region

#Region "   DataMembers  "

    <System.ComponentModel.Browsable(False)>
    Public Property Radius() As Double
        Get
            Return m_Radius
        End Get
        Set(ByVal value As Double)
            ' The inner radius must stay below the current outer radius, or the value is ignored
            ' without error. Because the outer radius is derived, m_Wall is kept and the outer
            ' radius moves with it: radius 12, wall 4 (outer 16), set 10, so the outer radius
            ' becomes 14; set 20 and nothing changes.
            If value < Me.Radius2 Then
                m_Radius = value
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property Radius2() As Double
        Get
            ' Derived value, so a change to either Radius or Wall changes it.
            Return m_Radius + m_Wall
        End Get
        Set(ByVal value As Double)
            ' A new outer radius is stored by resizing the wall, and the hole is left alone:
            ' radius 12, set 20, so the wall becomes 8. Values at or below the hole radius are
            ' ignored.
            If (value > m_Radius) Then
                m_Wall = value - m_Radius
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property Wall() As Double
        Get
            Return m_Wall
        End Get
        Set(ByVal value As Double)
            ' Unlike Radius and Radius2, this setter stores the value with no range check.
            m_Wall = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property Thickness() As Double
        Get
            Return m_Thickness
        End Get
        Set(value As Double)
            m_Thickness = value
        End Set
    End Property

#End Region

#Region "  Stream IO  "

    Protected Overrides Sub ReadSelf(ByVal stream As ZENLELIX.ZenvoTia.IStreamRead)
        ' A null stream is rejected before ReadStart is called.
        If (stream Is Nothing) Then
            Throw New ZENLELIX.ZenvoTia.cException(ZENLELIX.ZenvoTia.cException.eType.ArgumentNullError)
        End If

        With stream
            .ReadStart()

            'Perform data versioning
            Dim ClassVersion As Integer
            .Read("s_ClassVersion", ClassVersion)
            ' Accepted versions are 1 and 2; version 0 or below, or anything newer than this class
            ' writes, throws a stream error.
            If ClassVersion <= 0 OrElse ClassVersion > s_ClassVersion Then   'Data not supported.
                Throw New ZENLELIX.ZenvoTia.cException(ZENLELIX.ZenvoTia.cException.eType.StreamReadWriteError)
            ElseIf (ClassVersion <= 2) Then

                ' Reading has to follow the order WriteSelf uses: start marker, version, base
                ' data, fields (from version 2), end marker.
                MyBase.ReadSelf(stream)
                ' Version 1 data holds only base data, so Radius, Wall and Thickness keep the
                ' values they had before reading. The keys must match the ones WriteSelf uses.
                If ClassVersion >= 2 Then
                    .Read("Radius", m_Radius) : .Read("Wall", m_Wall) : .Read("Thickness", m_Thickness)
                End If

            Else

                'NOTE: Data not supported
                Throw New ZENLELIX.ZenvoTia.cException(ZENLELIX.ZenvoTia.cException.eType.StreamReadWriteError)

            End If
            ' The end marker is read on every branch that does not throw, closing the block opened
            ' by ReadStart.
            .ReadEnd()

        End With
    End Sub

    'Write persisted fields to the stream
    Protected Overrides Sub WriteSelf(ByVal stream As ZENLELIX.ZenvoTia.IStreamWrite)
        If (stream Is Nothing) Then
            Throw New ZENLELIX.ZenvoTia.cException(ZENLELIX.ZenvoTia.cException.eType.ArgumentNullError)
        End If

        ' ReadSelf expects this exact order: start marker, version, base data, fields, end marker.
        ' Changing it here means changing ReadSelf and raising s_ClassVersion.
        stream.WriteStart(Me.GetType.ToString)

        'Write the current version number
        stream.Write("s_ClassVersion", s_ClassVersion)

        With stream
            ' Base data sits between the version number and this class's fields, the position
            ' ReadSelf reads it from.
            MyBase.WriteSelf(stream)
            ' These keys are the ones ReadSelf looks up for version 2 data.
            .Write("Radius", m_Radius) : .Write("Wall", m_Wall) : .Write("Thickness", m_Thickness)
            .WriteEnd()
        End With
    End Sub

#End Region


    Protected Overrides Function GetLocalMesh() As ZENLELIX.NAUtil.Gr3D.cGMEntities
        ' The circumferential division count covers the full 0 to 360 degrees and is based on the
        ' outer radius (Radius + Wall), so it follows the longer edge. The last two arguments are
        ' passed as they stand.
        Dim nST = ZENLELIX.ExtendedTemplates.xMeshing.CalculateDivTForMeshSize(Me.m_Radius + Me.m_Wall, 0, 360, Me.MaxMeshSizeAve, 8, 4)
        ' The radial division count spans the wall width alone, using the same target mesh size.
        Dim nSL = ZENLELIX.NAUtil.Gr3D.mPipingMeshing.CalculateDivLForMeshSize(Me.m_Wall, Me.MaxMeshSizeAve, 2, 1)

        ' The mesh is rebuilt from the current fields on each call; m_CloseHole from the base is
        ' forwarded to the helper as is.
        Return ZENLELIX.ExtendedTemplates.xMeshing.MeshCircleWithCircleHole(Me.m_Radius, Me.m_Radius + Me.m_Wall, nST, nSL, Me.m_Thickness,
                                                                       Me.m_CloseHole)

    End Function

    <System.ComponentModel.Browsable(False)>
    Public Overrides Property SubPropertyObjects() As Generic.List(Of BriviNor.Core.cSubProperyObject)
        Get
            ' A new list with one tab wrapping this object is built on each read. The tab forwards
            ' to the live object, so edits made through it change this component directly.
            Dim list = New Generic.List(Of cSubProperyObject)
            list.Add(New cTabProperties(Me, "Properties"))

            Return list

        End Get
        Set(value As Generic.List(Of cSubProperyObject))
            'Not implemented, readonly.
        End Set
    End Property


#Region " Descriptive Data "

    ''' <summary>
    ''' The empty sort order leaves property ordering for the outer class to the base sorter; the
    ''' ordered list lives in cTabProperties.PropertyNameSorter.
    ''' </summary>
    Public Class PropertyNameSorter : Inherits ZENLELIX.ZenvoTia.cPropertyNameSorterBase
        Public Sub New()
            Me.SortOrder = {}
        End Sub
    End Class

    Class cDescriptionAttribute : Inherits ZENLELIX.ZenvoTia.cDescriptionAttributeBase

        Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub
        ''' <summary>
        ''' The base attribute takes the owning type from MyType, which ties these descriptions to
        ''' this class rather than to another template.
        ''' </summary>
        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cPlateCircleHoleCircle)
            End Get
        End Property
    End Class

    Class cCategoryAttribute : Inherits ZENLELIX.ZenvoTia.cCategoryAttributeBase
        Public Sub New(ByVal CategoryData As String)
            MyBase.New(CategoryData)
        End Sub

        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cPlateCircleHoleCircle)
            End Get
        End Property


        Public ReadOnly Property Description() As String
            Get
                ' Passes Category and the full name of this class, taken from MyType, to cI18N.GT.
                Return ZENLELIX.ZenvoTia.cI18N.GT(Category, Me.MyType.FullName)
            End Get
        End Property
    End Class

    Class cDisplayNameAttribute : Inherits ZENLELIX.ZenvoTia.cDisplayNameAttributeBase

        Public Sub New(ByVal DisplayText As String)
            MyBase.New(DisplayText)
        End Sub

        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cPlateCircleHoleCircle)
            End Get
        End Property
    End Class

    Class cUserTableAttribute : Inherits ZENLELIX.ZenvoTia.cUserTableAttributeBase

        Public Sub New(ByVal DefaultUserFieldName As String, ByVal ShowField As Boolean,
                       Optional ByVal RepeatFieldAtTableBreaks As Boolean = False)
            MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
        End Sub

        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cPlateCircleHoleCircle)
            End Get
        End Property
    End Class
#End Region

#Region "  Private Classes  "

    ''' <summary>
    ''' Holds no dimension data of its own: each property reads and writes the parent, so the
    ''' parent's setters still enforce the geometry limits when values are edited in a grid.
    ''' </summary>
    <TypeConverter(GetType(cTabProperties.PropertyNameSorter))>
    Private Class cTabProperties : Inherits ZENLELIX.ExtendedTemplates.cSubProperyObjectPiping

#Region "  Data Members  "

        Private _Parent As cPlateCircleHoleCircle
        <System.ComponentModel.Browsable(False)>
        Public Property Parent() As cPlateCircleHoleCircle
            Get
                Return Me._Parent
            End Get
            Set(ByVal value As cPlateCircleHoleCircle)
                Me._Parent = value
            End Set
        End Property

#End Region

#Region "  New Code  "

        Sub New(ByVal inObj As cPlateCircleHoleCircle, ByVal inCap As String)
            ' Parent is set before UpdateBrowsableProperties runs, because every property of this
            ' wrapper dereferences Parent.
            Me.Parent = inObj
            Me.Caption = inCap
            Me.UpdateBrowsableProperties()
        End Sub

#End Region

#Region "  Shared Properties  "

        <System.ComponentModel.Browsable(True)> <System.ComponentModel.ReadOnly(False)>
        <cModelNamed.cCategoryAttribute("General\4")>
        <cDisplayNameAttribute("Name")>
        <cModelNamed.cDescriptionAttribute("Name to identify the component in the sub model.")>
        Public Overrides Property Name() As String
            Get
                Return Me.Parent.Name
            End Get
            Set(ByVal Value As String)
                ' The name is stored on the parent component, so renaming here renames the
                ' component itself.
                Me.Parent.Name = Value
            End Set
        End Property
        ''' <summary>
        ''' Returning False tells ComponentModel serialization and the property grid that the value
        ''' needs no persisting and shows no change. Persistence goes through the parent's WriteSelf
        ''' instead.
        ''' </summary>
        Private Function ShouldSerializeName() As Boolean
            Return False
        End Function


#End Region

#Region "  Property Set 1  "
        <System.ComponentModel.Browsable(True)> <System.ComponentModel.ReadOnly(False)>
        <cModelNamed.cCategoryAttribute("Dimensions\2")>
        <cDisplayNameAttribute("Inner Radius, R1")>
        <cModelNamed.cDescriptionAttribute("Radius of the hole on the plate. Limited by outer radius.")>
        <System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))>
        Public Property Radius() As Double
            Get
                Return Me.Parent.Radius
            End Get
            Set(value As Double)
                ' The parent's setter may reject the value; in that case the grid reads back the
                ' unchanged radius.
                Me.Parent.Radius = value
            End Set
        End Property
        Private Function ShouldSerializeRadius() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True)> <System.ComponentModel.ReadOnly(False)>
        <cModelNamed.cCategoryAttribute("Dimensions\2")>
        <cDisplayNameAttribute("Outer Radius, R2")>
        <cModelNamed.cDescriptionAttribute("Length from the center to the edge of the plate. Limited by inner radius.")>
        <System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))>
        Public Property Radius2() As Double
            Get
                Return Me.Parent.Radius2
            End Get
            Set(value As Double)
                ' Goes through the parent's Radius2 setter, which resizes the wall and rejects
                ' values at or below the hole radius.
                Me.Parent.Radius2 = value
            End Set
        End Property
        Private Function ShouldSerializeRadius2() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True)> <System.ComponentModel.ReadOnly(False)>
        <cModelNamed.cCategoryAttribute("Dimensions\2")>
        <cDisplayNameAttribute("Plate Thickness")>
        <cModelNamed.cDescriptionAttribute("Thickness of the plate.")>
        <System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))>
        Public Property Thickness() As Double
            Get
                Return Me.Parent.Thickness
            End Get
            Set(value As Double)
                Me.Parent.Thickness = value
            End Set
        End Property
        Private Function ShouldSerializeThickness() As Boolean
            Return False
        End Function
#End Region

#Region "  Meshing Options "
        <System.ComponentModel.Browsable(True)> <System.ComponentModel.ReadOnly(False)>
        <cModelNamed.cCategoryAttribute("Meshing Options\1")>
        <cDisplayNameAttribute("Max Mesh Size")>
        <cModelNamed.cDescriptionAttribute("Mesh Size on the circumference. Default is 20% of plate radius, R.")>
        <System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))>
        Public Property MeshSizeLong() As Double
            Get
                ' Maps to the base MaxMeshSizeAve, the target size GetLocalMesh uses to compute
                ' division counts.
                Return Me.Parent.MaxMeshSizeAve
            End Get
            Set(ByVal Value As Double)
                Me.Parent.MaxMeshSizeAve = Value
            End Set
        End Property
        Private Function ShouldSerializeMeshSizeLong() As Boolean
            Return False
        End Function
#End Region

#Region "  Browsable Category Logic  "

        Friend Overrides Sub UpdateBrowsableProperties()
            ' Only the base logic runs; this tab has no properties whose visibility depends on
            ' other values.
            MyBase.UpdateBrowsableProperties()


        End Sub

#End Region

#Region "  Descriptive Data  "

        Class cDisplayNameAttribute : Inherits ZENLELIX.ZenvoTia.cDisplayNameAttributeBase

            Sub New(ByVal DisplayText As String)
                MyBase.New(DisplayText)
            End Sub

            ''' <summary>
            ''' This display-name attribute is nested here so that MyType reports the tab type
            ''' rather than the component type.
            ''' </summary>
            Protected Overrides ReadOnly Property MyType() As System.Type
                Get
                    Return GetType(cTabProperties)
                End Get
            End Property
        End Class
#End Region

#Region "   Sorter  "

        Public Class PropertyNameSorter : Inherits ZENLELIX.ZenvoTia.cPropertyNameSorterBase
            Public Sub New()


                ' Grid order: inner radius, outer radius, thickness, then mesh size.
                ' GetPropertyName takes lambdas, so renaming a property updates this list at
                ' compile time; Name is not listed.
                Me.SortOrder = {
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Radius),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Radius2),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Thickness),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.MeshSizeLong)
             }
            End Sub
        End Class

#End Region


    End Class

#End Region

End Class
'---------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
<TypeConverter(GetType(cPlateCircleHoleRectangle.PropertyNameSorter))> <cClassID("9792bb60-e308-4a8d-920e-75cc22c45b6b")>
Public Class cPlateCircleHoleRectangle : Inherits ZENLELIX.ExtendedTemplates.cTemplateComponent

    ''' <summary>
    ''' Version written by WriteSelf and checked by ReadSelf, on the same scheme as the
    ''' circular-hole plate.
    ''' </summary>
    Const s_ClassVersion As Integer = 2
    ''' <summary>
    ''' Width and height of the rectangular hole, centred in the plate.
    ''' </summary>
    Private m_Width As Double
    Private m_Height As Double
    ''' <summary>
    ''' Outer radius of the plate; it must exceed the hole's half-diagonal so that the rectangle's
    ''' corners stay inside the circle.
    ''' </summary>
    Private m_Radius As Double
    Private m_Thickness As Double


#Region "  Constructors  "
    Sub New()
        Me.New(True)
    End Sub

    Sub New(ByVal DoInitialize As Boolean)
        ' The base is built with False so it skips its own setup, and Initialize runs here only
        ' when asked.
        MyBase.New(False)
        If (DoInitialize) Then
            Initialize()
        End If
    End Sub
    'Copy constructor.
    Sub New(ByVal value As cPlateCircleHoleRectangle)
        MyBase.New(False)
        ' The copy constructor fills every field from the source through InitializeMeFrom and
        ' skips Initialize.
        Me.InitializeMeFrom(value)
    End Sub

    Protected Overrides Sub InitializeMeFrom(ByVal inValue As ZENLELIX.ZenvoTia.cModelBase)
        MyBase.InitializeMeFrom(inValue)
        Dim ic = inValue

        Dim DoDefault = True
        If (ic IsNot Nothing) Then
            ' A source of another component type, or Nothing, leaves DoDefault True, so this
            ' class's fields get defaults after the base has run.
            Dim aspCirRect = TryCast(ic, cPlateCircleHoleRectangle)
            If (aspCirRect IsNot Nothing) Then
                DoDefault = False
                'Initialize from procced info.

                m_Width = aspCirRect.m_Width
                m_Height = aspCirRect.m_Height
                m_Radius = aspCirRect.m_Radius
                m_Thickness = aspCirRect.m_Thickness

            End If
        End If

        If (DoDefault) Then
            'Set default parameters


            Me.Name = ZENLELIX.ExtendedTemplates.eComponentPlatesCircular.PlateCircleHoleRectangle.ToString()
            m_Image = ZENLELIX.ExtendedTemplates.eComponentPlatesCircular.PlateCircleHoleRectangle.ToString()

            ' Default hole 8 by 8 inside radius 16, all scaled by xApp.ApproxLFactor. The
            ' half-diagonal is sqrt(4^2 + 4^2) = 5.66, well inside 16, so the defaults meet the
            ' setter limits.
            m_Width = 8 * xApp.ApproxLFactor
            m_Height = 8 * xApp.ApproxLFactor
            m_Radius = 16 * xApp.ApproxLFactor
            m_Thickness = 0.4 * xApp.ApproxLFactor
            ' End thickness and thickened length both start at twice the plate thickness, 0.8 with
            ' the default thickness.
            m_EndThickness = 2 * m_Thickness
            m_ThickenedLength = 2 * m_Thickness


            ' 20% of the plate radius: 16 gives a default mesh size of 3.2 (times the length
            ' factor).
            m_MaxMeshSizeAve = m_Radius * 2 * 0.1
            m_Category = eComponentCategories.PlatesCircular
        End If
    End Sub

    Public Overrides Function Clone() As ZENLELIX.ZenvoTia.cModelBase
        Return New cPlateCircleHoleRectangle(Me)
    End Function
#End Region

#Region "   DataMembers  "

    <System.ComponentModel.Browsable(False)>
    Public Property Width() As Double
        Get
            Return m_Width
        End Get
        Set(ByVal value As Double)
            ' The new width is kept only if the hole's half-diagonal, sqrt((H/2)^2 + (W/2)^2),
            ' stays below the plate radius. With H = 8 and R = 16, width 30 gives 15.52 and is
            ' stored, while width 32 gives 16.49 and is ignored.
            If (Math.Sqrt((m_Height / 2) ^ 2 + (value / 2) ^ 2)) < Me.m_Radius Then
                m_Width = value
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property Height() As Double
        Get
            Return m_Height
        End Get
        Set(ByVal value As Double)
            ' Same corner test as Width, with the new height and the current width.
            If (Math.Sqrt((value / 2) ^ 2 + (m_Width / 2) ^ 2)) < Me.m_Radius Then
                m_Height = value
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property Radius() As Double
        Get
            Return m_Radius
        End Get
        Set(ByVal value As Double)
            ' The radius must exceed the current hole half-diagonal; with the default 8 by 8 hole
            ' that is 5.66, so setting 5 is ignored and setting 6 is accepted.
            If (Math.Sqrt((m_Height / 2) ^ 2 + (m_Width / 2) ^ 2)) < value Then
                m_Radius = value
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property Thickness() As Double
        Get
            Return m_Thickness
        End Get
        Set(value As Double)
            ' No range check here, unlike the three dimension setters.
            m_Thickness = value
        End Set
    End Property

#End Region

#Region "  Stream IO  "

    'Read persisted fields from the stream
    Protected Overrides Sub ReadSelf(ByVal stream As ZENLELIX.ZenvoTia.IStreamRead)
        If (stream Is Nothing) Then
            Throw New ZENLELIX.ZenvoTia.cException(ZENLELIX.ZenvoTia.cException.eType.ArgumentNullError)
        End If

        With stream
            .ReadStart()

            'Perform data versioning
            Dim ClassVersion As Integer
            .Read("s_ClassVersion", ClassVersion)
            ' Accepted versions are 1 and 2; anything else throws a stream error before base data
            ' is read.
            If ClassVersion <= 0 OrElse ClassVersion > s_ClassVersion Then   'Data not supported.
                Throw New ZENLELIX.ZenvoTia.cException(ZENLELIX.ZenvoTia.cException.eType.StreamReadWriteError)
            ElseIf (ClassVersion <= 2) Then
                '1st and 2nd versions

                MyBase.ReadSelf(stream)
                ' Version 1 data holds only base data, so the four fields keep their previous
                ' values. The keys must match those WriteSelf writes.
                If ClassVersion >= 2 Then
                    .Read("Width", m_Width) : .Read("Height", m_Height) : .Read("Radius", m_Radius) : .Read("Thickness", m_Thickness)
                End If

            Else

                'NOTE: Data not supported
                Throw New ZENLELIX.ZenvoTia.cException(ZENLELIX.ZenvoTia.cException.eType.StreamReadWriteError)

            End If
            ' The end marker closes the block opened by ReadStart.
            .ReadEnd()

        End With
    End Sub

    'Write persisted fields to the stream
    Protected Overrides Sub WriteSelf(ByVal stream As ZENLELIX.ZenvoTia.IStreamWrite)
        If (stream Is Nothing) Then
            Throw New ZENLELIX.ZenvoTia.cException(ZENLELIX.ZenvoTia.cException.eType.ArgumentNullError)
        End If

        ' ReadSelf expects this exact order: start marker, version, base data, fields, end marker.
        ' Changing it here means changing ReadSelf and raising s_ClassVersion.
        stream.WriteStart(Me.GetType.ToString)

        'Write the current version number
        stream.Write("s_ClassVersion", s_ClassVersion)

        With stream
            ' Base data is written after the version and before this class's fields, the order
            ' ReadSelf follows.
            MyBase.WriteSelf(stream)
            .Write("Width", m_Width) : .Write("Height", m_Height) : .Write("Radius", m_Radius) : .Write("Thickness", m_Thickness)
            .WriteEnd()
        End With
    End Sub

#End Region

    Protected Overrides Function GetLocalMesh() As ZENLELIX.NAUtil.Gr3D.cGMEntities
        Dim Mesh = New ZENLELIX.NAUtil.Gr3D.cGMEntities
        ' R is the distance from the centre to a hole corner; the four ring segments run from
        ' there out to the plate radius.
        Dim R = Math.Sqrt((0.5 * Me.m_Width) ^ 2 + (0.5 * Me.m_Height) ^ 2)
        ' The half-angle from the centre to the corners on the width side. The result is scaled by
        ' xMeshing.conPI180 and used as degrees, as 90 - ArcAngle shows. W = H gives 45; W = 8, H
        ' = 4 gives 26.57.
        Dim ArcAngle = Math.Atan(Me.m_Height / Me.m_Width) * xMeshing.conPI180
        ' The half-angle of the neighbouring segments. The spans 2*ArcAngle, 2*ArcAngle,
        ' 2*AngleToAdd and 2*AngleToAdd always add up to 360 degrees, so the four plates close the
        ' circle.
        Dim AngleToAdd = 90 - ArcAngle
        Dim MshRadial = 1
        Dim MshHorizontal = 1
        ' Divisions along the hole width; the same count is reused for all four segments and for
        ' the closed hole below.
        MshHorizontal = ZENLELIX.NAUtil.Gr3D.mPipingMeshing.CalculateDivLForMeshSize(Me.m_Width, Me.m_MaxMeshSizeAve, 4, 1)
        ' The larger of the two radial gaps sets the radial divisions. With R = 16, W = 8, H = 4
        ' the gaps are 12 and 14, so 14 (from the height) is used.
        If (Me.m_Radius - 0.5 * Me.m_Width) > (Me.m_Radius - 0.5 * Me.m_Height) Then
            MshRadial = ZENLELIX.NAUtil.Gr3D.mPipingMeshing.CalculateDivLForMeshSize(Me.m_Radius - 0.5 * Me.m_Width, Me.m_MaxMeshSizeAve, 2, 1)
        Else
            MshRadial = ZENLELIX.NAUtil.Gr3D.mPipingMeshing.CalculateDivLForMeshSize(Me.m_Radius - 0.5 * Me.m_Height, Me.m_MaxMeshSizeAve, 2, 1)
        End If

#Region "  Overall calcs "
        ' The first segment is centred on angle 0 and spans -ArcAngle to ArcAngle between the
        ' corner radius and the plate radius.
        Dim Plate1 = ZENLELIX.ExtendedTemplates.xMeshing.MeshStraightCircleSegment(R, Me.m_Radius, -ArcAngle, ArcAngle, MshHorizontal, MshRadial, Me.m_Thickness)
        Mesh.Add(Plate1)

        ' A clone of Plate1 is turned about the Y axis to fill the other segment of the same
        ' angular size. Plate1 itself stays in the mesh unchanged.
        Dim Plate2 = DirectCast(Plate1.Clone, ZENLELIX.NAUtil.Gr3D.cGMEntities)
        Plate2.Rotate(ZENLELIX.NAUtil.Gr3D.eAxisDirections.AxisY, -1, 0)
        Mesh.Add(Plate2)

        ' The segments facing the other pair of hole edges span 2*AngleToAdd and are rotated about
        ' the Y axis into place before being added.
        Dim Plate3 = ZENLELIX.ExtendedTemplates.xMeshing.MeshStraightCircleSegment(R, Me.m_Radius, -AngleToAdd, AngleToAdd, MshHorizontal, MshRadial, Me.m_Thickness)
        Plate3.Rotate(ZENLELIX.NAUtil.Gr3D.eAxisDirections.AxisY, 0, -1)
        Mesh.Add(Plate3)

        Dim Plate4 = DirectCast(Plate3.Clone, ZENLELIX.NAUtil.Gr3D.cGMEntities)
        Plate4.Rotate(ZENLELIX.NAUtil.Gr3D.eAxisDirections.AxisY, -1, 0)
        Mesh.Add(Plate4)

        ' Thickness is assigned after all four segments are in the mesh; the closed-hole mesh
        ' below is added after this call.
        ZENLELIX.ExtendedTemplates.xMeshing.AssignThicknessToAreas(Mesh, Me.m_Thickness)
#End Region


        ' When m_CloseHole is set, the hole is filled with a W by H quad mesh that uses the same
        ' division counts as the surrounding segments.
        If (Me.m_CloseHole) Then
            Dim HoleR = ZENLELIX.ExtendedTemplates.xMeshing.MeshRectangleInQuads(Me.m_Width, Me.m_Height, MshHorizontal, MshRadial, Me.m_Thickness)
            Mesh.Add(HoleR)
        End If

        Return Mesh
    End Function

    <System.ComponentModel.Browsable(False)>
    Public Overrides Property SubPropertyObjects() As Generic.List(Of BriviNor.Core.cSubProperyObject)
        Get
            ' A new list wrapping this object is built on each read; the setter ignores
            ' assignments.
            Dim list = New Generic.List(Of cSubProperyObject)
            list.Add(New cTabProperties(Me, "Properties"))

            Return list

        End Get
        Set(value As Generic.List(Of cSubProperyObject))
            'Not implemented, readonly.
        End Set
    End Property


#Region " Descriptive Data "

    ''' <summary>
    ''' The empty sort order leaves ordering for the outer class to the base sorter.
    ''' </summary>
    Public Class PropertyNameSorter : Inherits ZENLELIX.ZenvoTia.cPropertyNameSorterBase
        Public Sub New()
            Me.SortOrder = {}
        End Sub
    End Class

    Class cDescriptionAttribute : Inherits ZENLELIX.ZenvoTia.cDescriptionAttributeBase

        Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub
        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cPlateCircleHoleRectangle)
            End Get
        End Property
    End Class

    Class cCategoryAttribute : Inherits ZENLELIX.ZenvoTia.cCategoryAttributeBase
        Public Sub New(ByVal CategoryData As String)
            MyBase.New(CategoryData)
        End Sub

        ''' <summary>
        ''' MyType returns the owning component so the base attribute ties category text to this
        ''' class.
        ''' </summary>
        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cPlateCircleHoleRectangle)
            End Get
        End Property


        Public ReadOnly Property Description() As String
            Get
                ' Passes Category and the full name of this class, taken from MyType, to cI18N.GT.
                Return ZENLELIX.ZenvoTia.cI18N.GT(Category, Me.MyType.FullName)
            End Get
        End Property
    End Class

    Class cDisplayNameAttribute : Inherits ZENLELIX.ZenvoTia.cDisplayNameAttributeBase

        Public Sub New(ByVal DisplayText As String)
            MyBase.New(DisplayText)
        End Sub

        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cPlateCircleHoleRectangle)
            End Get
        End Property
    End Class

    Class cUserTableAttribute : Inherits ZENLELIX.ZenvoTia.cUserTableAttributeBase

        Public Sub New(ByVal DefaultUserFieldName As String, ByVal ShowField As Boolean,
                       Optional ByVal RepeatFieldAtTableBreaks As Boolean = False)
            MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
        End Sub

        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cPlateCircleHoleRectangle)
            End Get
        End Property
    End Class
#End Region

#Region "  Private Classes  "

    ''' <summary>
    ''' The wrapper shown in the grid; its properties read and write the parent, so the parent's
    ''' corner checks apply to grid edits.
    ''' </summary>
    <TypeConverter(GetType(cTabProperties.PropertyNameSorter))>
    Private Class cTabProperties : Inherits ZENLELIX.ExtendedTemplates.cSubProperyObjectPiping

#Region "  Data Members  "

        Private _Parent As cPlateCircleHoleRectangle
        <System.ComponentModel.Browsable(False)>
        Public Property Parent() As cPlateCircleHoleRectangle
            Get
                Return Me._Parent
            End Get
            Set(ByVal value As cPlateCircleHoleRectangle)
                Me._Parent = value
            End Set
        End Property

#End Region

#Region "  New Code  "

        Sub New(ByVal inObj As cPlateCircleHoleRectangle, ByVal inCap As String)
            ' Parent must be set first, because UpdateBrowsableProperties and every property
            ' getter go through it.
            Me.Parent = inObj
            Me.Caption = inCap
            Me.UpdateBrowsableProperties()
        End Sub

#End Region

#Region "  Shared Properties  "

        <System.ComponentModel.Browsable(True)> <System.ComponentModel.ReadOnly(False)>
        <cModelNamed.cCategoryAttribute("General\4")>
        <cDisplayNameAttribute("Name")>
        <cModelNamed.cDescriptionAttribute("Name to identify the component in the sub model.")>
        Public Overrides Property Name() As String
            Get
                Return Me.Parent.Name
            End Get
            Set(ByVal Value As String)
                Me.Parent.Name = Value
            End Set
        End Property
        ''' <summary>
        ''' Returning False tells ComponentModel serialization and the property grid not to persist
        ''' or flag the value; the component's WriteSelf stores it.
        ''' </summary>
        Private Function ShouldSerializeName() As Boolean
            Return False
        End Function


#End Region

#Region "  Property Set 1  "
        <System.ComponentModel.Browsable(True)> <System.ComponentModel.ReadOnly(False)>
        <cModelNamed.cCategoryAttribute("Dimensions\2")>
        <cDisplayNameAttribute("Hole Width, W")>
        <cModelNamed.cDescriptionAttribute("Width of the hole inside the plate. Limited by the radius.")>
        <System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))>
        Public Property Width() As Double
            Get
                Return Me.Parent.Width
            End Get
            Set(value As Double)
                ' A width that would push a hole corner to or past the plate radius is dropped by
                ' the parent setter, so the grid shows the old width.
                Me.Parent.Width = value
            End Set
        End Property
        Private Function ShouldSerializeWidth() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True)> <System.ComponentModel.ReadOnly(False)>
        <cModelNamed.cCategoryAttribute("Dimensions\2")>
        <cDisplayNameAttribute("Hole Height, H")>
        <cModelNamed.cDescriptionAttribute("Height of the hole inside the plate. Limited by the radius.")>
        <System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))>
        Public Property Height() As Double
            Get
                Return Me.Parent.Height
            End Get
            Set(value As Double)
                Me.Parent.Height = value
            End Set
        End Property
        Private Function ShouldSerializeHeight() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True)> <System.ComponentModel.ReadOnly(False)>
        <cModelNamed.cCategoryAttribute("Dimensions\2")>
        <cDisplayNameAttribute("Radius, R")>
        <cModelNamed.cDescriptionAttribute("Radius of the plate. Limited by the width and height.")>
        <System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))>
        Public Property Radius() As Double
            Get
                Return Me.Parent.Radius
            End Get
            Set(value As Double)
                ' Goes through the parent's Radius setter, which keeps the radius above the hole's
                ' half-diagonal.
                Me.Parent.Radius = value
            End Set
        End Property
        Private Function ShouldSerializeRadius() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True)> <System.ComponentModel.ReadOnly(False)>
        <cModelNamed.cCategoryAttribute("Dimensions\2")>
        <cDisplayNameAttribute("Plate Thickness")>
        <cModelNamed.cDescriptionAttribute("Thickness of the plate.")>
        <System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))>
        Public Property Thickness() As Double
            Get
                Return Me.Parent.Thickness
            End Get
            Set(value As Double)
                Me.Parent.Thickness = value
            End Set
        End Property
        Private Function ShouldSerializeThickness() As Boolean
            Return False
        End Function
#End Region

#Region "  Meshing Options "
        <System.ComponentModel.Browsable(True)> <System.ComponentModel.ReadOnly(False)>
        <cModelNamed.cCategoryAttribute("Meshing Options\1")>
        <cDisplayNameAttribute("Max Mesh Size")>
        <cModelNamed.cDescriptionAttribute("Mesh Size on the circumference. Default is 20% of plate radius, R.")>
        <System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))>
        Public Property MeshSizeLong() As Double
            Get
                ' Maps to the base MaxMeshSizeAve, which GetLocalMesh uses to compute both
                ' division counts.
                Return Me.Parent.MaxMeshSizeAve
            End Get
            Set(ByVal Value As Double)
                Me.Parent.MaxMeshSizeAve = Value
            End Set
        End Property
        Private Function ShouldSerializeMeshSizeLong() As Boolean
            Return False
        End Function
#End Region

#Region "  Browsable Category Logic  "

        Friend Overrides Sub UpdateBrowsableProperties()
            ' Only the base logic runs; no property visibility here depends on other values.
            MyBase.UpdateBrowsableProperties()


        End Sub

#End Region

#Region "  Descriptive Data  "

        Class cDisplayNameAttribute : Inherits ZENLELIX.ZenvoTia.cDisplayNameAttributeBase

            Sub New(ByVal DisplayText As String)
                MyBase.New(DisplayText)
            End Sub

            ''' <summary>
            ''' Nested so that MyType reports the tab type for these display names.
            ''' </summary>
            Protected Overrides ReadOnly Property MyType() As System.Type
                Get
                    Return GetType(cTabProperties)
                End Get
            End Property
        End Class
#End Region

#Region "   Sorter  "

        Public Class PropertyNameSorter : Inherits ZENLELIX.ZenvoTia.cPropertyNameSorterBase
            Public Sub New()


                ' Grid order: radius first, then width, height, thickness and mesh size. The
                ' lambdas keep the names in step with the properties; Name is not listed.
                Me.SortOrder = {
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Radius),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Width),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Height),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Thickness),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.MeshSizeLong)
            }
            End Sub
        End Class

#End Region


    End Class

#End Region

End Class
'------------------------------------------------------------------------------------------------------------------
