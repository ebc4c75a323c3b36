' Holds a bridge pier foundation: footing type, vertical and horizontal soil values, plan lengths
' along and across the bent cap, and thickness, with dimension defaults that depend on the
' database length unit. Construction either runs the base Initialize or copies another instance
' through InitializeMeFrom, which Clone also reaches through the copy constructor. WriteSelf and
' ReadSelf stream the six fields after the base class data and a class version number, in the same
' order. The nested cTabProperties wraps an instance for the property grid and forwards each shown
' property to the parent's hidden properties. The attribute classes bind their text to cFoundation
' or cTabProperties through MyType.
Imports System.ComponentModel
Imports BriviNor.Core.cFoundation
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Common
Imports ZenleLixExternalEntity
Imports ZENLELIX.NAUtil.Gr3D
Imports ZENLELIXBridge.Nodal
Imports BriviNor.Core.ePierFoundationTypes

''' <summary>
''' The TypeConverter points at the outer PropertyNameSorter, whose sort order is empty; the order
''' of the edited properties is set in cTabProperties instead.
''' </summary>
<TypeConverter(GetType(cFoundation.PropertyNameSorter)), cClassID("4a6d609e-9fb4-4b70-9cf0-eadef8deb0f3")> Public Class cFoundation
    Inherits cBridgeComponent

    ''' <summary>
    ''' Written by WriteSelf. ReadSelf rejects any higher stored value, so raising this needs a
    ''' matching read branch.
    ''' </summary>
    Private Const s_ClassVersion As Integer = 2

    Public Sub New()
        ' Delegates to New(True), so a parameterless construction always calls MyBase.Initialize.
        Me.new(True)
    End Sub

    Sub New(ByVal DoInitialize As Boolean)
        MyBase.New(False)
        ' Initialize runs only when asked for, so New(False) leaves the footing fields at whatever
        ' the base construction left them.
        If DoInitialize Then MyBase.Initialize()
    End Sub

    Sub New(ByVal value As cFoundation)
        MyBase.New(False)
        ' Skips Initialize and fills the fields from value; if value is Nothing, InitializeMeFrom
        ' falls back to the defaults.
        Me.InitializeMeFrom(value)
    End Sub

#Region " CLONING "

    ''' <summary>
    ''' Runs the base copy first, then either copies the six footing fields from a cFoundation
    ''' source or, for Nothing or any other cModelBase subtype, assigns footing type, soil values
    ''' and unit-dependent dimensions.
    ''' </summary>
    Protected Overrides Sub InitializeMeFrom(ByVal inValue As cModelBase)
        MyBase.InitializeMeFrom(inValue)

        ' Stays True unless inValue is actually a cFoundation, which makes the default branch the
        ' fallback for every other input.
        Dim DefaultInitialize As Boolean = True

        If Not inValue Is Nothing Then
            Dim Opt As cFoundation = TryCast(inValue, cFoundation)
            If Not Opt Is Nothing Then
                DefaultInitialize = False

                ' All six fields are value types, so the copy shares no footing state with the
                ' source.
                m_FootingType = Opt.m_FootingType
                m_SoilKsVert = Opt.m_SoilKsVert
                m_SoilKsHor = Opt.m_SoilKsHor
                m_LengthLx = Opt.m_LengthLx
                m_LengthLy = Opt.m_LengthLy
                m_Thickness = Opt.m_Thickness
            End If
        End If

        If DefaultInitialize Then
            m_FootingType = ePierFoundationTypes.Footing
            ' The soil values are plain numbers and receive no unit factor, unlike the dimensions
            ' set next.
            m_SoilKsVert = 2000
            m_SoilKsHor = 1000
            ' Dimensions follow the current database length unit, so two defaulted foundations
            ' made under different units hold different numbers.
            InitializeDefaultValues()
        End If
    End Sub

    ''' <summary>
    ''' Chooses a factor from the database length unit and scales fixed base sizes: 402 and 60 for
    ''' imperial units, 10 and 1.5 for metric ones.
    ''' </summary>
    Private Sub InitializeDefaultValues()

        Dim factor As Double = 1
        Select Case xApp.WorkUnits.DBLengthUnit
            Case eLengthUnitType.inch, eLengthUnitType.ft
                If xApp.WorkUnits.DBLengthUnit = eLengthUnitType.ft Then
                    ' For feet the factor is 1/12: Lx and Ly become 402/12 = 33.5 and thickness
                    ' 60/12 = 5; for inches they stay 402 and 60.
                    factor = 1 / 12
                Else
                    factor = 1
                End If

                m_LengthLx = 402 * factor
                m_LengthLy = 402 * factor
                m_Thickness = 60 * factor

            ' Metres give 10 and 1.5, centimetres 1000 and 150, millimetres 10000 and 1500. A unit
            ' matching no Case leaves all three dimensions unchanged.
            Case eLengthUnitType.mm, eLengthUnitType.cm, eLengthUnitType.m
                If xApp.WorkUnits.DBLengthUnit = eLengthUnitType.m Then
                    factor = 1
                ElseIf xApp.WorkUnits.DBLengthUnit = eLengthUnitType.cm Then
                    factor = 100
                Else
                    factor = 1000
                End If
                m_LengthLx = 10 * factor
                m_LengthLy = 10 * factor
                m_Thickness = 1.5 * factor
        End Select
    End Sub

    ''' <summary>
    ''' Returns a cloned object of this current cFoundation instance.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function Clone() As cModelBase
        ' Goes through the copy constructor, so the clone gets base data and all six footing
        ' fields but never runs Initialize.
        Return New cFoundation(Me)
    End Function

#End Region

#Region " PROPERTIES "

    ''' <summary>
    ''' These properties are hidden from the grid; editing goes through cTabProperties. Setters
    ''' store values as given, with no range check.
    ''' </summary>
    Protected m_FootingType As ePierFoundationTypes
    <System.ComponentModel.Browsable(False)>
    Public Property FootingType() As ePierFoundationTypes
        Get
            Return m_FootingType
        End Get
        Set(ByVal value As ePierFoundationTypes)
            m_FootingType = value
        End Set
    End Property

    Protected m_SoilKsVert As Double
    <System.ComponentModel.Browsable(False)>
    Public Property SoilKsVert() As Double
        Get
            Return m_SoilKsVert
        End Get
        Set(ByVal value As Double)
            m_SoilKsVert = value
        End Set
    End Property

    Protected m_SoilKsHor As Double
    <System.ComponentModel.Browsable(False)>
    Public Property SoilKsHor() As Double
        Get
            Return m_SoilKsHor
        End Get
        Set(ByVal value As Double)
            m_SoilKsHor = value
        End Set
    End Property

    Protected m_LengthLx As Double
    <System.ComponentModel.Browsable(False)>
    Public Property LengthLx() As Double
        Get
            Return m_LengthLx
        End Get
        Set(ByVal value As Double)
            m_LengthLx = value
        End Set
    End Property

    Protected m_LengthLy As Double
    <System.ComponentModel.Browsable(False)>
    Public Property LengthLy() As Double
        Get
            Return m_LengthLy
        End Get
        Set(ByVal value As Double)
            m_LengthLy = value
        End Set
    End Property

    ''' <summary>
    ''' Exposed as TotalThickness but streamed under the name "Thickness".
    ''' </summary>
    Protected m_Thickness As Double
    <System.ComponentModel.Browsable(False)>
    Public Property TotalThickness() As Double
        Get
            Return m_Thickness
        End Get
        Set(ByVal value As Double)
            m_Thickness = value
        End Set
    End Property

#End Region

#Region " GROUND ACTUATION "

#End Region

#Region " SERIALIZATION "

    ''' <summary>
    '''Read the class data members from the input data stream instance.
    ''' </summary>
    ''' <param name="stream"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub ReadSelf(ByVal stream As IStreamRead)

        ' A missing stream throws before anything is read, so no field is touched.
        If stream Is Nothing Then Throw New cException(cException.eType.StreamObjectNotValid)
        With stream

            ' The order start, version, base data, footing fields, end must mirror WriteSelf
            ' exactly, or later reads go out of step.
            .ReadStart()

            Dim MyClassVersion As Integer
            .Read("s_ClassVersion", MyClassVersion)
            ' Only versions 1 and 2 are accepted; zero, negative and newer versions throw.
            If MyClassVersion <= 0 OrElse MyClassVersion > s_ClassVersion Then
                Throw New cException(cException.eType.ReadVersionNotValid)
            End If

            ' Version 1 streams carry only base data. The footing fields then keep the values they
            ' held before reading, such as the defaults from construction.
            If (MyClassVersion <= 2) Then
                ' Base data sits between the version and the footing fields, matching where
                ' WriteSelf puts it.
                MyBase.ReadSelf(stream)
                If MyClassVersion >= 2 Then
                    ' Names and order here must match the writes in WriteSelf one for one.
                    .Read("FootingType", m_FootingType) : .Read("SoilKsVert", m_SoilKsVert) : .Read("SoilKsHor", m_SoilKsHor)
                    .Read("LengthLx", m_LengthLx) : .Read("LengthLy", m_LengthLy) : .Read("Thickness", m_Thickness)
                End If
            Else
                Throw New cException(cException.eType.ReadVersionNotValid)
            End If

            .ReadEnd()

        End With

    End Sub

    ''' <summary>
    ''' Write the class data members to the output data stream instance.
    ''' </summary>
    ''' <param name="stream"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub WriteSelf(ByVal stream As IStreamWrite)

        If stream Is Nothing Then Throw New cException(cException.eType.StreamObjectNotValid)
        ' Tags the block with the runtime type name; ReadStart takes no name, so the tag is not
        ' checked on reading.
        stream.WriteStart(Me.GetType.ToString)
        ' Always writes the current version, 2, so saved data is read back through the branch that
        ' reads all six footing fields.
        stream.Write("s_ClassVersion", s_ClassVersion)

        With stream
            ' Base data must follow the version directly, because ReadSelf reads it at that point.
            MyBase.WriteSelf(stream)
            .Write("FootingType", m_FootingType) : .Write("SoilKsVert", m_SoilKsVert) : .Write("SoilKsHor", m_SoilKsHor)
            .Write("LengthLx", m_LengthLx) : .Write("LengthLy", m_LengthLy) : .Write("Thickness", m_Thickness)

            .WriteEnd()

        End With

    End Sub

#End Region

#Region " SubPropertyObjects "

    <Browsable(False)>
    Public Overrides Property SubPropertyObjects() As List(Of cSubProperyObject)
        Get
            ' Builds a new list on each read with a single "Properties" tab; edits made through it
            ' reach this instance through Parent. The setter discards its value.
            Dim subProps As New List(Of cSubProperyObject)
            subProps.Add(New cTabProperties(Me, "Properties"))
            Return subProps
        End Get
        Set(value As List(Of cSubProperyObject))

        End Set
    End Property

    Public Class PropertyNameSorter : Inherits cPropertyNameSorterBase

        Public Sub New()
            ' Empty order for the outer class, whose own properties are all hidden from the grid.
            SortOrder = New String() {
        }
        End Sub

    End Class
#End Region

#Region " ATTRIBUTE CLASSES "
    ''' <summary>
    ''' Each attribute class here returns cFoundation from MyType, so its text is tied to this type
    ''' rather than to the base.
    ''' </summary>
    <AttributeUsage(AttributeTargets.All)>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase

        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cFoundation)
            End Get
        End Property

        Public Sub New(Description As String)
            MyBase.New(Description)
        End Sub

    End Class

    <AttributeUsage(AttributeTargets.All)>
    Public Class cCategoryAttribute
        Inherits cCategoryAttributeBase

        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cFoundation)
            End Get
        End Property

        Public Sub New(CategoryData As String)
            MyBase.New(CategoryData)
        End Sub

        Overloads ReadOnly Property Description() As String
            Get
                ' Passes the stored category text and the full name of cFoundation to cI18N.GT and
                ' returns its result.
                Return cI18N.GT(MyBase.Category, MyType.FullName)
            End Get
        End Property

    End Class

    <AttributeUsage(AttributeTargets.All)>
    Public Class cDisplayNameAttribute
        Inherits cDisplayNameAttributeBase

        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cFoundation)
            End Get
        End Property

        Public Sub New(DisplayText As String)
            MyBase.New(DisplayText)
        End Sub

    End Class

    <AttributeUsage(AttributeTargets.All)>
    Public Class cUserTableAttribute
        Inherits cUserTableAttributeBase

        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cFoundation)
            End Get
        End Property

        Public Sub New(DefaultUserFieldName As String, ShowField As Boolean, Optional RepeatFieldAtTableBreaks As Boolean = False)
            MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
        End Sub

    End Class
#End Region

#Region " Properties PROPERTY SUB-CLASS "

    ''' <summary>
    ''' Grid-facing proxy for one cFoundation: it holds no data of its own, and every property reads
    ''' and writes the Parent's matching property.
    ''' </summary>
    <TypeConverter(GetType(cFoundation.cTabProperties.PropertyNameSorter))>
    Private Class cTabProperties
        Inherits cSubProperyObject

        '** THE FOLLOWING SORTS THE LIST OF PROPERTIES ON THE PROPERTY GRID AND ORGANIZES THEM VIA CATEGORIES
#Region "PROPERTY CATEGORIES AND DISPLAY ORDER"
        ''' <summary>
        ''' The suffix numbers after the backslash fall from 8 for General down to 1 for DOF 6.
        ''' </summary>
        Protected Const CategoryGeneral As String = "General\8"
        Protected Const CategoryPileCap As String = "Pile Cap\7"
        Protected Const CategoryDOF1 As String = "DOF 1\6"
        Protected Const CategoryDOF2 As String = "DOF 2\5"
        Protected Const CategoryDOF3 As String = "DOF 3\4"
        Protected Const CategoryDOF4 As String = "DOF 4\3"
        Protected Const CategoryDOF5 As String = "DOF 5\2"
        Protected Const CategoryDOF6 As String = "DOF 6\1"
#End Region

        ''' <summary>
        ''' Must be set before any property is used, since every getter and setter dereferences it.
        ''' </summary>
        <Browsable(False)>
        Public Property Parent() As cFoundation

#Region "  CTORS  "
        Public Sub New(ByVal inObj As cFoundation, ByVal inCap As String)
            Parent = inObj
            Caption = inCap
            ' Parent and Caption are assigned before UpdateBrowsableProperties so that call sees a
            ' complete object.
            UpdateBrowsableProperties()
        End Sub
#End Region

#Region "  SORT PROPERTY BROWSER ITEMS  "
#Region "  PROPERTY GRID CELL CONTROLS  "

#End Region

#End Region

#Region "  CELL TYPE - DDL CONTROLS  "

#End Region

#Region "  CELL TYPE - LABELS  "

#End Region

#Region "  CELL TYPE - COLORS  "
        ''' <summary>
        ''' Hidden from the grid, yet it still heads the sort order below.
        ''' </summary>
        <[ReadOnly](False), System.ComponentModel.Browsable(False)>
        <cModelNamed.cCategoryAttribute(CategoryGeneral), cDisplayName("Color")>
        <cModelNamed.cDescription("Display Color.")>
        Public Property DisplayColor() As System.Drawing.Color
            Get
                Return Parent.DisplayColor
            End Get
            Set
                Parent.DisplayColor = value
            End Set
        End Property
        ''' <summary>
        ''' Returning False makes the property grid treat the value as unchanged, so it is not shown
        ''' in bold and is not written by designer serialization; the other ShouldSerialize methods
        ''' here do the same.
        ''' </summary>
        Private Function ShouldSerializeDisplayColor() As Boolean
            Return False
        End Function

#End Region

#Region "  CELL TYPE - INTEGERS  "
#End Region

#Region "  CELL TYPE - REALS  "
#End Region

#Region "  CELL TYPE - NUMBERS  "
#End Region

#Region "   CELL TYPE - LENGTHS   "
#End Region

#Region "  CELL TYPE - FORCES  "
#End Region

#Region "  CELL TYPE - SHEAR  "

#End Region

#Region "  CELL TYPE - LOCKS  "

#End Region

        <Browsable(True)>
        <[ReadOnly](False)>
        <cModelNamed.cCategoryAttribute(CategoryPileCap), cDisplayName("Footing Type")>
        <cModelNamed.cDescription("Select the type of footing to be used.")>
        <TypeConverter(GetType(cEnumTypeConverter))>
        Public Property FootingType() As ePierFoundationTypes
            Get
                Return Parent.FootingType
            End Get
            Set(value As ePierFoundationTypes)
                Parent.FootingType = value
            End Set
        End Property
        Private Function ShouldSerializeFootingType() As Boolean
            Return False
        End Function

        <Browsable(True)>
        <[ReadOnly](False)>
        <cModelNamed.cCategoryAttribute(CategoryPileCap), cDisplayName("Total Length, Lx")>
        <cModelNamed.cDescription("Total length of footing along the bridge bent cap beam.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(cGlobalConverter))>
        Public Property TotalLength() As Double
            Get
                ' TotalLength maps to LengthLx and TotalWidth to LengthLy, so the grid names
                ' differ from the stored names.
                Return Parent.LengthLx
            End Get
            Set(value As Double)
                Parent.LengthLx = value
            End Set
        End Property
        Private Function ShouldSerializeTotalLength() As Boolean
            Return False
        End Function

        <Browsable(True)>
        <[ReadOnly](False)>
        <cModelNamed.cCategoryAttribute(CategoryPileCap), cDisplayName("Total Width, Ly")>
        <cModelNamed.cDescription("Total length of footing transverse to the bridge bent cap beam.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(cGlobalConverter))>
        Public Property TotalWidth() As Double
            Get
                Return Parent.LengthLy
            End Get
            Set(value As Double)
                Parent.LengthLy = value
            End Set
        End Property
        Private Function ShouldSerializeTotalWidth() As Boolean
            Return False
        End Function

        <Browsable(True)>
        <[ReadOnly](False)>
        <cModelNamed.cCategoryAttribute(CategoryPileCap), cDisplayName("Thickness, T")>
        <cModelNamed.cDescription("Total thickness of footing.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(cGlobalConverter))>
        Public Property TotalThickness() As Double
            Get
                Return Parent.TotalThickness
            End Get
            Set(value As Double)
                Parent.TotalThickness = value
            End Set
        End Property
        Private Function ShouldSerializeTotalThickness() As Boolean
            Return False
        End Function

        Friend Overrides Sub UpdateBrowsableProperties()
            ' Adds nothing to the base behaviour; the attributes above decide the visibility of
            ' each property.
            MyBase.UpdateBrowsableProperties()


        End Sub

#Region " Properties Subproperty - Additional Classes "

        ''' <summary>
        ''' The cDisplayName attributes on the properties above resolve to this nested class, the
        ''' nearest in scope, so their MyType is cTabProperties rather than cFoundation.
        ''' </summary>
        <AttributeUsage(AttributeTargets.All)>
        Public Class cDisplayNameAttribute
            Inherits cDisplayNameAttributeBase

            Protected Overrides ReadOnly Property MyType As Type
                Get
                    Return GetType(cFoundation.cTabProperties)
                End Get
            End Property

            Public Sub New(DisplayText As String)
                MyBase.New(DisplayText)
            End Sub

        End Class

        Public Class PropertyNameSorter : Inherits cPropertyNameSorterBase

            Public Sub New()
                ' Names come from lambdas over the properties, so renaming a property without
                ' updating this list fails to compile instead of leaving a stale string.
                SortOrder = New String() {GetPropertyName(Of cFoundation.cTabProperties, System.Drawing.Color)(Function(obj) obj.DisplayColor),
            GetPropertyName(Of cFoundation.cTabProperties, ePierFoundationTypes)(Function(obj) obj.FootingType),
                GetPropertyName(Of cFoundation.cTabProperties, Double)(Function(obj) obj.TotalLength),
                GetPropertyName(Of cFoundation.cTabProperties, Double)(Function(obj) obj.TotalWidth),
                GetPropertyName(Of cFoundation.cTabProperties, Double)(Function(obj) obj.TotalThickness)
            }
            End Sub

        End Class

#End Region

    End Class

#End Region
End Class
