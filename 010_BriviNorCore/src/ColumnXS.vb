' Defines two column cross-section kinds, a solid rectangle and a hollow rectangle, which share
' one pattern. Their constructors either run Initialize or copy through InitializeMeFrom, their
' XML write and read methods must agree on tag names, and a nested cTabProperties object exposes
' the section in a property grid. The rectangle stores Width and Height, takes default sizes from
' the working length unit, and supplies a closed outline and its extents; the hollow section
' stores no dimensions of its own. Each cTabProperties forwards its properties straight to its
' Parent section, so an edit in the grid changes the model object at once.
Imports System.ComponentModel
Imports ZENLELIX.NAUtil.Gr2D
Imports ZENLELIX.ZenvoTia


Public Class ColumnXSRectangle
    Inherits ColumnXSBase

#Region " Data Members "
    ''' <summary>
    ''' Width is reported by GetMaxWidth and Height by GetMaxDepth; the property grid labels Height
    ''' as depth D.
    ''' </summary>
    Public Width As Double
    Public Height As Double
#End Region

    ''' <summary>
    ''' Writes Width and Height as value lines one tab deeper than the node. NameOf makes each tag
    ''' the field name, so renaming either field changes the file format and the matching in
    ''' ExtractFromXMLStream together.
    ''' </summary>
    Public Overrides Sub AddToXMLStream(ByVal inStream As cXMLStream, ByVal inTag As String, ByVal inTab As String)
        inStream.WriteNodeStart(inTag, inTab)
        With inStream
            .WriteValueLine(NameOf(Width), Width, inTab + inStream.Tab, NameOf(Width))
            .WriteValueLine(NameOf(Height), Height, inTab + inStream.Tab, NameOf(Height))
            .WriteNodeEnd(inTag, inTab)
        End With
    End Sub

    ''' <summary>
    ''' Reads lines until one whose tag equals inEndTag, or until the stream ends. Tags other than
    ''' Width and Height are skipped, and a field whose tag never appears keeps the value it had
    ''' before reading.
    ''' </summary>
    Public Overrides Sub ExtractFromXMLStream(ByVal inStream As cXMLStream, ByVal inEndTag As String)
        Do Until inStream.EOF
            inStream.ReadNextLine()
            Select Case inStream.TagText
                Case NameOf(Width) : Width = inStream.ValDouble
                Case NameOf(Height) : Height = inStream.ValDouble
                ' Leaving the loop on the closing tag means the next reader starts just after this
                ' node.
                Case inEndTag : Exit Do
            End Select
        Loop
    End Sub

    ''' <summary>
    ''' The wrapper is bound to this instance itself, so grid edits land on this section.
    ''' </summary>
    Public Overrides Function SubPropertyObject() As cSubProperyObject
        Return New cTabProperties(Me, "Properties")
    End Function


    '----------------------------------------------------------------------------------------------------
    'Constructors
    '----------------------------------------------------------------------------------------------------
    Public Sub New()
        Me.New(True)
    End Sub

    ''' <summary>
    ''' Passes False to the base and runs Initialize only when asked, the same as the other section
    ''' classes here.
    ''' </summary>
    Public Sub New(ByVal DoInitialize As Boolean)
        MyBase.New(False)
        If DoInitialize Then Initialize()
    End Sub

    Public Sub New(ByVal value As ColumnXSRectangle)
        MyBase.New(False)
        InitializeMeFrom(value)
    End Sub

    ''' <summary>
    ''' Runs the full default initialization first and then overwrites Name and both dimensions, so
    ''' the unit-based defaults are computed and discarded. The arguments are width first, then
    ''' height.
    ''' </summary>
    Public Sub New(ByVal inName As String, ByVal inWidth As Double, ByVal inHeight As Double)
        Me.New()
        Name = inName
        Height = inHeight
        Width = inWidth
    End Sub

    ''' <summary>
    ''' Width and Height are copied only from another rectangle. For any other source, or Nothing,
    ''' the method sets the Rectangular type, the solid image name and the unit defaults instead.
    ''' ColumnXSType and ImageName are not set here on the copy path.
    ''' </summary>
    Protected Overrides Sub InitializeMeFrom(ByVal inValue As cModelBase)
        MyBase.InitializeMeFrom(inValue)
        Dim DoInitializeThisClass As Boolean = True
        If inValue IsNot Nothing Then
            Dim LocalVar As ColumnXSRectangle = TryCast(inValue, ColumnXSRectangle)
            If LocalVar IsNot Nothing Then
                DoInitializeThisClass = False
                With LocalVar
                    Width = .Width
                    Height = .Height
                End With
            End If
        End If
        If DoInitializeThisClass Then
            ColumnXSType = XSTypes.Rectangular
            ImageName = "Pier_Solid_Rectangle"
            InitializeDefaultValues()
        End If
    End Sub

    ''' <summary>
    ''' Picks defaults by the database length unit: feet or inches give the US set, and cm, m or mm
    ''' give the SI set. Any other unit matches no case, so Width and Height keep their current
    ''' values, which are zero on a fresh object.
    ''' </summary>
    Private Sub InitializeDefaultValues()
        Select Case ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit
            Case ZENLELIX.NAUtil.Common.eLengthUnitType.FT, ZENLELIX.NAUtil.Common.eLengthUnitType.IN
                InitializeDefaultValuesInUS()
            Case ZENLELIX.NAUtil.Common.eLengthUnitType.cm, ZENLELIX.NAUtil.Common.eLengthUnitType.M, ZENLELIX.NAUtil.Common.eLengthUnitType.mm
                InitializeDefaultValuesInSI()
        End Select
    End Sub
    ''' <summary>
    ''' Both literals are scaled by xApp.GetLengthFactor, so the stored numbers depend on that
    ''' factor; with a factor of 1 the section is 60 by 60.
    ''' </summary>
    Private Sub InitializeDefaultValuesInUS()
        Dim LengthFactor As Double = xApp.GetLengthFactor
        Width = 60 * LengthFactor
        Height = 60 * LengthFactor
    End Sub
    ''' <summary>
    ''' The same as the US set but starting from 1.5; a factor of 2 would give a section 3 by 3.
    ''' </summary>
    Private Sub InitializeDefaultValuesInSI()
        Dim LengthFactor As Double = xApp.GetLengthFactor
        Width = 1.5 * LengthFactor
        Height = 1.5 * LengthFactor
    End Sub

    '----------------------------------------------------------------------------------------------------
    'Public methods
    '----------------------------------------------------------------------------------------------------
    Public Overrides Function Clone() As cModelBase
        Return New ColumnXSRectangle(Me)
    End Function

    ''' <summary>
    ''' Takes width first, then height, the same order as the three-argument constructor.
    ''' </summary>
    Public Sub Update(ByVal inWidth As Double, ByVal inHeight As Double)
        Height = inHeight
        Width = inWidth
    End Sub


    ''' <summary>
    ''' Builds the outline centred on the origin in the section plane (z = 0), going
    ''' counter-clockwise from the bottom-left corner. The first corner is repeated at the end to
    ''' close the loop, and the corners fill slots 1 to 5 of a six-slot array. For Width 2 and
    ''' Height 1 the points are (-1,-0.5), (1,-0.5), (1,0.5), (-1,0.5), (-1,-0.5).
    ''' </summary>
    Public Overrides Function GetPointsForXSSection() As ZENLELIX.NAUtil.Gr3D.sPoint3D()
        Dim HalfW As Double = Width / 2
        Dim HalfH As Double = Height / 2
        Dim ReturnVal(0 To 5) As ZENLELIX.NAUtil.Gr3D.sPoint3D
        ReturnVal(1) = New ZENLELIX.NAUtil.Gr3D.sPoint3D(-HalfW, -HalfH, 0)
        ReturnVal(2) = New ZENLELIX.NAUtil.Gr3D.sPoint3D(HalfW, -HalfH, 0)
        ReturnVal(3) = New ZENLELIX.NAUtil.Gr3D.sPoint3D(HalfW, HalfH, 0)
        ReturnVal(4) = New ZENLELIX.NAUtil.Gr3D.sPoint3D(-HalfW, HalfH, 0)
        ReturnVal(5) = New ZENLELIX.NAUtil.Gr3D.sPoint3D(-HalfW, -HalfH, 0)
        Return ReturnVal
    End Function
    ''' <summary>
    ''' For a rectangle the maximum width and depth are simply its two sides.
    ''' </summary>
    Public Overrides Function GetMaxWidth() As Double
        Return Width
    End Function
    Public Overrides Function GetMaxDepth() As Double
        Return Height
    End Function


    '----------------------------------------------------------------------------------------------------
    'TabProperties Class
    '----------------------------------------------------------------------------------------------------
    <TypeConverter(GetType(cTabProperties.PropertyNameSorter))>
    Private Class cTabProperties
        Inherits cSubProperyObject

#Region "Data Members"
        Protected Const CategoryGeneral As String = "General\11"
        Protected Const CategoryType As String = "Type\10"
        Protected Const CategoryDimensions As String = "Dimensions\2"

        ''' <summary>
        ''' Set once by the constructor; every property below reads and writes through it.
        ''' </summary>
        Public Parent As ColumnXSRectangle
#End Region

#Region "Properties"
        ''' <summary>
        ''' Renaming here renames the section object itself.
        ''' </summary>
        <Browsable(True), [ReadOnly](False), cCategoryAttribute(CategoryGeneral), cDisplayNameAttribute("Name"), cDescriptionAttribute("Name of Column Section.")>
        Public Overrides Property Name() As String
            Get
                Return Parent.Name
            End Get
            Set(value As String)
                Parent.Name = value
            End Set
        End Property

        ''' <summary>
        ''' Returning False from the ShouldSerialize methods tells the grid that the value is never
        ''' shown as changed from a default and never persisted by the designer.
        ''' </summary>
        Private Function ShouldSerializeName() As Boolean
            Return False
        End Function

#Region " Type Dimensions "
        ''' <summary>
        ''' The grid shows this read-only, so the type set during initialization cannot be changed
        ''' there, while code can still use the setter.
        ''' </summary>
        <Browsable(True), [ReadOnly](True), cCategoryAttribute(CategoryType), cDisplayNameAttribute("Column Section Type"), cDescriptionAttribute("Type of Column Section."), TypeConverter(GetType(cEnumTypeConverter))>
        Public Property ColumnXSType() As XSTypes
            Get
                Return Parent.ColumnXSType
            End Get
            Set(value As XSTypes)
                Parent.ColumnXSType = value
            End Set
        End Property

        Private Function ShouldSerializeColumnXSType() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' An edit writes straight into the parent's Width field, and GetMaxWidth and the outline
        ''' pick it up on their next call.
        ''' </summary>
        <Browsable(True), [ReadOnly](False), cCategoryAttribute(CategoryDimensions), cDisplayNameAttribute("Width, W"), cDescriptionAttribute("Section Width."), Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))>
        Public Property Width() As Double
            Get
                Return Parent.Width
            End Get
            Set(ByVal value As Double)
                Parent.Width = value
            End Set
        End Property

        Private Function ShouldSerializeWidth() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' The grid labels this Depth, D although the field is Height; the sketch in GetGrapicModel
        ''' uses the same D label.
        ''' </summary>
        <Browsable(True), [ReadOnly](False), cCategoryAttribute(CategoryDimensions), cDisplayNameAttribute("Depth, D"), cDescriptionAttribute("Section Depth."), Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))>
        Public Property Height() As Double
            Get
                Return Parent.Height
            End Get
            Set(ByVal value As Double)
                Parent.Height = value
            End Set
        End Property

        Private Function ShouldSerializeHeight() As Boolean
            Return False
        End Function
#End Region


#End Region

#Region " Constructors "
        ''' <summary>
        ''' Parent and Caption are assigned first, so they are already in place when
        ''' UpdateBrowsableProperties runs.
        ''' </summary>
        Public Sub New(ByVal inObj As ColumnXSRectangle, ByVal inCap As String)
            Parent = inObj
            Caption = inCap
            UpdateBrowsableProperties()
        End Sub
#End Region

        ''' <summary>
        ''' Only defers to the base; no property is hidden or shown per instance here.
        ''' </summary>
        Friend Overrides Sub UpdateBrowsableProperties()
            MyBase.UpdateBrowsableProperties()

        End Sub

        ''' <summary>
        ''' Builds a labelled sketch for the grid rather than a drawing to scale. UseLargeImage does
        ''' not change the result.
        ''' </summary>
        Friend Overrides Function GetGrapicModel(ByVal UseLargeImage As Boolean) As cGraphicModel
            Dim ReturnVal As New cGraphicModel
            Dim Width As Double = 0.6
            Dim Height As Double = 0.4
            Dim HalfW As Double = Width / 2
            Dim HalfH As Double = Height / 2
            Dim Offset As Double = 0.3
            ' The sketch uses fixed sizes, not the section's Width and Height, so it looks the
            ' same for every rectangle.
            Dim NewRect As New cGrEntRectangle(0, 0, Width, Height)
            ' The W dimension runs along the top edge from (-0.3,0.2) to (0.3,0.2), with its label
            ' point at (0,0.5). The D dimension runs up the left edge from (-0.3,-0.2) to
            ' (-0.3,0.2), with its label point at (-0.6,0).
            Dim DimW As New cGrEntDimLine(New sPoint2D(-HalfW, HalfH), New sPoint2D(HalfW, HalfH), New sPoint2D(0, HalfH + Offset), "W")
            Dim DimD As New cGrEntDimLine(New sPoint2D(-HalfW, -HalfH), New sPoint2D(-HalfW, HalfH), New sPoint2D(-HalfW - Offset, 0), "D")
            ReturnVal.GrObjects.Add(NewRect, "")
            ReturnVal.GrObjects.Add(DimW, "")
            ReturnVal.GrObjects.Add(DimD, "")
            Return ReturnVal
        End Function

        '----------------------------------------------------------------------------------------------------
        'Custom attributes
        '----------------------------------------------------------------------------------------------------
        Public Class cDisplayNameAttribute
            'this class is used to add attributes to properties
            Inherits cDisplayNameAttributeBase

            Public Sub New(ByVal DisplayText As String)
                MyBase.New(DisplayText)
            End Sub

            ''' <summary>
            ''' This nested class hides any outer cDisplayNameAttribute, so the attribute uses on
            ''' the properties above bind to it, and it names cTabProperties as the type to reflect
            ''' over.
            ''' </summary>
            Protected Overrides ReadOnly Property MyType() As Type
                Get
                    'this is used to specify the Module so that Reflection can be used.
                    '  must be overridden in derived class.
                    Return GetType(cTabProperties)
                End Get
            End Property
        End Class

        '----------------------------------------------------------------------------------------------------
        Public Class PropertyNameSorter
            Inherits cPropertyNameSorterBase
            'this object defines the order that things show up in the property editor.

            Public Sub New()
                ' Sets the grid order to Name, ColumnXSType, Width, Height. The names come from
                ' lambdas, so renaming a property is caught by the compiler instead of leaving a
                ' stale string.
                Me.SortOrder = New String() {GetPropertyName(Of cTabProperties, String)(Function(obj As cTabProperties) obj.Name), GetPropertyName(Of cTabProperties, XSTypes)(Function(obj As cTabProperties) obj.ColumnXSType), GetPropertyName(Of cTabProperties, Double)(Function(obj As cTabProperties) obj.Width), GetPropertyName(Of cTabProperties, Double)(Function(obj As cTabProperties) obj.Height)}
            End Sub

        End Class

    End Class

End Class

Public Class ColumnXSRectangularHollow
    Inherits ColumnXSBase

#Region " Data Members "
#End Region

    ''' <summary>
    ''' Writes an empty node of just start and end tags, since this section stores no dimensions.
    ''' </summary>
    Public Overrides Sub AddToXMLStream(ByVal inStream As cXMLStream, ByVal inTag As String, ByVal inTab As String)
        inStream.WriteNodeStart(inTag, inTab)
        inStream.WriteNodeEnd(inTag, inTab)
    End Sub

    ''' <summary>
    ''' Skips every line up to inEndTag so that reading continues after this node; the loop also
    ''' stops at the end of the stream.
    ''' </summary>
    Public Overrides Sub ExtractFromXMLStream(ByVal inStream As cXMLStream, ByVal inEndTag As String)
        Do Until inStream.EOF
            inStream.ReadNextLine()
            Select Case inStream.TagText
                Case inEndTag : Exit Do
            End Select
        Loop
    End Sub

    ''' <remarks> Used for getting the graphic model from the Column </remarks>
    Friend Function GetGraphicModel() As cGraphicModel
        ' Returns a model with no graphic entities.
        Dim ReturnVal As New cGraphicModel
        Return ReturnVal
    End Function

    Public Overrides Function SubPropertyObject() As cSubProperyObject
        Return New cTabProperties(Me, "Properties")
    End Function


    '----------------------------------------------------------------------------------------------------
    'Constructors
    '----------------------------------------------------------------------------------------------------
    Public Sub New()
        Me.New(True)
    End Sub

    Public Sub New(ByVal DoInitialize As Boolean)
        MyBase.New(False)
        If DoInitialize Then Initialize()
    End Sub

    Public Sub New(ByVal value As ColumnXSRectangularHollow)
        MyBase.New(False)
        InitializeMeFrom(value)
    End Sub

    ''' <summary>
    ''' Copying from another hollow section adds nothing beyond the base copy. Other sources get the
    ''' RectangularHollow type and the hollow image name.
    ''' </summary>
    Protected Overrides Sub InitializeMeFrom(ByVal inValue As cModelBase)
        MyBase.InitializeMeFrom(inValue)
        Dim DoInitializeThisClass As Boolean = True
        If inValue IsNot Nothing Then
            Dim LocalVar As ColumnXSRectangularHollow = TryCast(inValue, ColumnXSRectangularHollow)
            If LocalVar IsNot Nothing Then
                DoInitializeThisClass = False
            End If
        End If
        If DoInitializeThisClass Then
            ColumnXSType = XSTypes.RectangularHollow
            ImageName = "Pier_Hollow_Rectangle"
            InitializeDefaultValues()
        End If
    End Sub

    Private Sub InitializeDefaultValues()
    End Sub

    '----------------------------------------------------------------------------------------------------
    'Public methods
    '----------------------------------------------------------------------------------------------------
    Public Overrides Function Clone() As cModelBase
        Return New ColumnXSRectangularHollow(Me)
    End Function


    '----------------------------------------------------------------------------------------------------
    'TabProperties Class
    '----------------------------------------------------------------------------------------------------
    <TypeConverter(GetType(cTabProperties.PropertyNameSorter))>
    Private Class cTabProperties
        Inherits cSubProperyObject

#Region "Data Members"
        Protected Const CategoryGeneral As String = "General\11"
        Protected Const CategoryType As String = "Type\10"
        Protected Const CategoryDimensions As String = "Dimensions\2"

        Public Parent As ColumnXSRectangularHollow
#End Region

#Region " Constructors "
        ''' <summary>
        ''' Parent and Caption are assigned before UpdateBrowsableProperties runs, the same as in
        ''' the rectangle's wrapper.
        ''' </summary>
        Public Sub New(ByVal inObj As ColumnXSRectangularHollow, ByVal inCap As String)
            Parent = inObj
            Caption = inCap
            UpdateBrowsableProperties()
        End Sub
#End Region

#Region "Properties"
        ''' <summary>
        ''' Renaming here renames the hollow section object itself.
        ''' </summary>
        <Browsable(True), [ReadOnly](False), cCategoryAttribute(CategoryGeneral), cDisplayNameAttribute("Name"), cDescriptionAttribute("Name of Column.")>
        Public Overrides Property Name() As String
            Get
                Return Parent.Name
            End Get
            Set(value As String)
                Parent.Name = value
            End Set
        End Property

        Private Function ShouldSerializeName() As Boolean
            Return False
        End Function

#Region " Type Dimensions "
        ''' <summary>
        ''' Read-only in the grid, so the RectangularHollow type set at initialization stays fixed
        ''' there.
        ''' </summary>
        <Browsable(True), [ReadOnly](True), cCategoryAttribute(CategoryType), cDisplayNameAttribute("Column Type"), cDescriptionAttribute("Type of Column."), TypeConverter(GetType(cEnumTypeConverter))>
        Public Property ColumnXSType() As XSTypes
            Get
                Return Parent.ColumnXSType
            End Get
            Set(value As XSTypes)
                Parent.ColumnXSType = value
            End Set
        End Property

        Private Function ShouldSerializeColumnType() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False), cCategoryAttribute(CategoryDimensions), cDisplayNameAttribute("Total Height, H"), cDescriptionAttribute("Total height of column."), Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))>
        Public Property TotalHeight() As Double
            Get
                Return 0
            End Get
            Set(ByVal value As Double)
            End Set
        End Property

        Private Function ShouldSerializeTotalHeight() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False), cCategoryAttribute(CategoryDimensions), cDisplayNameAttribute("Taper Height"), cDescriptionAttribute("Taper height of column."), Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))>
        Public Property Circular() As Double
            Get
                Dim ReturnVal As Double
                ReturnVal = ReturnVal
                Return ReturnVal
            End Get
            Set(ByVal value As Double)
            End Set
        End Property

        Private Function ShouldSerializeTaperHeight() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False), cCategoryAttribute(CategoryDimensions), cDisplayNameAttribute("Taper End Height"), cDescriptionAttribute("Taper end height of column."), Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))>
        Public Property CircularEnd() As Double
            Get
                Dim ReturnVal As Double
                ReturnVal = ReturnVal
                Return ReturnVal
            End Get
            Set(ByVal value As Double)
            End Set
        End Property

        Private Function ShouldSerializeTaperEndHeight() As Boolean
            Return False
        End Function
#End Region


#End Region

        ''' <summary>
        ''' Only defers to the base; no per-instance visibility changes.
        ''' </summary>
        Friend Overrides Sub UpdateBrowsableProperties()
            MyBase.UpdateBrowsableProperties()

        End Sub

        '----------------------------------------------------------------------------------------------------
        'Custom attributes
        '----------------------------------------------------------------------------------------------------
        Public Class cDisplayNameAttribute
            'this class is used to add attributes to properties
            Inherits cDisplayNameAttributeBase

            Public Sub New(ByVal DisplayText As String)
                MyBase.New(DisplayText)
            End Sub

            ''' <summary>
            ''' Names the hollow section's own cTabProperties, so attributes in this class bind to
            ''' this nested type and not to the rectangle's.
            ''' </summary>
            Protected Overrides ReadOnly Property MyType() As Type
                Get
                    'this is used to specify the Module so that Reflection can be used.
                    '  must be overridden in derived class.
                    Return GetType(cTabProperties)
                End Get
            End Property
        End Class

        '----------------------------------------------------------------------------------------------------
        Public Class PropertyNameSorter
            Inherits cPropertyNameSorterBase
            'this object defines the order that things show up in the property editor.

            Public Sub New()
                ' Sets the grid order to Name, ColumnXSType, TotalHeight, Circular and
                ' CircularEnd; the last two appear under the labels Taper Height and Taper End
                ' Height.
                Me.SortOrder = New String() {GetPropertyName(Of cTabProperties, String)(Function(obj As cTabProperties) obj.Name), GetPropertyName(Of cTabProperties, XSTypes)(Function(obj As cTabProperties) obj.ColumnXSType), GetPropertyName(Of cTabProperties, Double)(Function(obj As cTabProperties) obj.TotalHeight), GetPropertyName(Of cTabProperties, Double)(Function(obj As cTabProperties) obj.Circular), GetPropertyName(Of cTabProperties, Double)(Function(obj As cTabProperties) obj.CircularEnd)}
            End Sub

        End Class

    End Class

End Class
