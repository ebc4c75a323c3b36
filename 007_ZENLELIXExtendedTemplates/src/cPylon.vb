' Holds the common data of a bridge pylon: material name, total height and pylon type, kept in
' protected fields that derived types can use directly. Construction and InitializeMeFrom either
' copy these from another cPylon or set defaults. Versioned ReadSelf/WriteSelf store them after
' the base data in a fixed order. A nested cTabProperties object forwards name, material and
' height edits straight to the parent, with nested attribute classes binding their texts to these
' types.
Imports System.ComponentModel
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Gr3D

<TypeConverter(GetType(cPylon.PropertyNameSorter)), cClassIDAttribute("195bf294-1555-4d32-93b9-245554e536c0")>
Public Class cPylon
    Inherits cBridgeComponent

    ''' <summary>
    ''' Version written to streams. ReadSelf accepts 1 through this value and reads the three own
    ''' fields only from version 2 on.
    ''' </summary>
    Private Const s_ClassVersion As Integer = 2
    ''' <summary>
    ''' Protected so derived types can use them directly; the public properties below add no checks.
    ''' </summary>
    Protected m_Material As String
    Protected m_TotalHeight As Double
    Protected m_PylonType As BridgePylonTypes
    Public Sub New()
        Me.New(True)
    End Sub
    ''' <summary>
    ''' The base gets False, the same flag this constructor uses to skip Initialize, so
    ''' initialization, when requested, happens here.
    ''' </summary>
    Public Sub New(ByVal DoInitialize As Boolean)
        MyBase.New(False)
        If (DoInitialize = True) Then Initialize()
    End Sub
    Public Sub New(ByVal value As cPylon)
        MyBase.New(False)
        InitializeMeFrom(value)
    End Sub
    ''' <summary>
    ''' Copies base members first. It then takes the pylon fields from another cPylon, or sets
    ''' defaults when inValue is Nothing or of another type.
    ''' </summary>
    Protected Overrides Sub InitializeMeFrom(inValue As cModelBase)
        MyBase.InitializeMeFrom(inValue)

        Dim bFirstInit As Boolean = True
        If (inValue IsNot Nothing) Then
            Dim iPylon As cPylon
            iPylon = TryCast(inValue, cPylon)
            If (iPylon IsNot Nothing) Then
                bFirstInit = False
                ' Clone is called on the source's material string, so a source whose material is
                ' Nothing raises an exception here instead of copying Nothing.
                m_Material = iPylon.m_Material.Clone
                m_TotalHeight = iPylon.m_TotalHeight
                m_PylonType = iPylon.m_PylonType
            End If
        End If
        If (bFirstInit = True) Then
            ' First-time defaults use a fixed height of 100.0 with no unit factor. m_PylonType is
            ' not assigned and keeps its current value, which is zero on a new object.
            m_Material = "Concrete"
            m_TotalHeight = 100.0
        End If
    End Sub
    ''' <summary>
    ''' Returns a separate object built by the copy constructor.
    ''' </summary>
    Public Overrides Function Clone() As cModelBase
        Return New cPylon(Me)
    End Function

    <System.ComponentModel.Browsable(False)> _
    Public Property Material As String
        Get
            Return m_Material
        End Get
        Set(ByVal value As String)
            m_Material = value
        End Set
    End Property


    ''' <summary>
    ''' Overridable so derived types can change how height is read or stored. The tab property goes
    ''' through this property, so overrides also apply to grid edits.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Overridable Property TotalHeight As Double
        Get
            Return m_TotalHeight
        End Get
        Set(ByVal value As Double)
            m_TotalHeight = value
        End Set
    End Property

    <Browsable(False)>
    Public Property PylonType As BridgePylonTypes
        Get
            Return m_PylonType
        End Get
        Set(value As BridgePylonTypes)
            m_PylonType = value
        End Set
    End Property

    ''' <summary>
    ''' The read order must mirror WriteSelf: start tag, version, base data, own fields, end tag.
    ''' </summary>
    Protected Overrides Sub ReadSelf(ByVal stream As IStreamRead)
        ' A null stream is rejected before anything is read.
        If (stream Is Nothing) Then Throw New cException(cException.eType.NullArg)
        With stream
            .ReadStart()
            Dim iVersion As Integer
            .Read("s_ClassVersion", iVersion)
            ' Only versions 1 and 2 pass; for example, version 3 throws WrongVersion before the
            ' base data is read.
            If ((iVersion <= 0) OrElse (iVersion > s_ClassVersion)) Then Throw New cException(cException.eType.WrongVersion)
            If (iVersion <= 2) Then
                MyBase.ReadSelf(stream)
                ' Version 1 data holds only the base part, so material, height and type keep their
                ' values from before the read.
                If iVersion >= 2 Then
                    .Read("Material", m_Material) : .Read("TotalHeight", m_TotalHeight) : .Read("PylonType", m_PylonType)
                End If
            Else
                Throw New cException(cException.eType.WrongVersion)
            End If
            .ReadEnd()
        End With
    End Sub
    Protected Overrides Sub WriteSelf(ByVal stream As IStreamWrite)
        If (stream Is Nothing) Then Throw New cException(cException.eType.NullArg)
        ' Writes the start tag with the runtime type name, then the version, base data and the
        ' three fields, in the order ReadSelf expects.
        stream.WriteStart(Me.GetType.ToString)
        stream.Write("s_ClassVersion", s_ClassVersion)
        With stream
            MyBase.WriteSelf(stream)
            .Write("Material", m_Material) : .Write("TotalHeight", m_TotalHeight) : .Write("PylonType", m_PylonType)
            .WriteEnd()
        End With
    End Sub

    ''' <summary>
    ''' Each get returns a new single-item list wrapping this pylon; the setter discards whatever it
    ''' is given.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Overrides Property SubPropertyObjects As List(Of cSubProperyObject)
        Get
            Dim rtn As New List(Of cSubProperyObject)
            rtn.Add(New cTabProperties(Me, "Properties"))
            Return rtn
        End Get
        Set(value As List(Of cSubProperyObject))
        End Set
    End Property

    Public Class PropertyNameSorter
        Inherits cPropertyNameSorterBase
        Public Sub New()
            SortOrder = {}
        End Sub
    End Class
    ''' <summary>
    ''' These attribute classes report cPylon as MyType, tying their descriptions, categories,
    ''' display names and table fields to this class.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase
        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cPylon)
            End Get
        End Property

    End Class
    Public Class cCategoryAttribute
        Inherits cCategoryAttributeBase
        Public Sub New(ByVal CategoryData As String)
            MyBase.New(CategoryData)
        End Sub
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cPylon)
            End Get
        End Property
        ''' <summary>
        ''' Returns cI18N.Tr.GT applied to the category string and the full name of MyType.
        ''' </summary>
        Public ReadOnly Property Description As String
            Get
                Return cI18N.Tr.GT(Me.Category, MyType.FullName)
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
                Return GetType(cPylon)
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
                Return GetType(cPylon)
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Grid wrapper whose properties all forward to Parent. Inside it, cDisplayNameAttribute
    ''' resolves to the nested class tied to cTabProperties, while the category and description
    ''' attributes resolve to the outer cPylon ones.
    ''' </summary>
    <TypeConverter(GetType(cPylon.cTabProperties.PropertyNameSorter))>
    Private Class cTabProperties
        Inherits cSubProperyObject
#Region " Category Constants "
        Protected Const CategoryGeneral As String = "General\1"
#End Region

        ''' <summary>
        ''' Set by the constructor before UpdateBrowsableProperties; every getter and setter
        ''' dereferences it.
        ''' </summary>
        <Browsable(False)>
        Public Property Parent As cPylon

        Public Sub New(ByVal inObj As cPylon, ByVal inCap As String)
            Me.Parent = inObj
            Me.Caption = inCap
            UpdateBrowsableProperties()
        End Sub
        ''' <summary>
        ''' Overrides the base Name so the grid reads and edits the pylon's own Name.
        ''' </summary>
        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.ReadOnly(False)>
        <cCategoryAttribute(CategoryGeneral)>
        <cDisplayNameAttribute("Name")>
        <cDescriptionAttribute("Name to identify the component in the sub model.")>
        Public Overrides Property Name As String
            Get
                Return Parent.Name
            End Get
            Set(value As String)
                Parent.Name = value
            End Set
        End Property
        ''' <summary>
        ''' Returning False, per the ShouldSerialize pattern, keeps the grid from marking the value
        ''' as changed and keeps designers from serializing it. The other properties here do the
        ''' same.
        ''' </summary>
        Private Function ShouldSerializeName() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.ReadOnly(False)>
        <cCategoryAttribute(CategoryGeneral)>
        <cDisplayNameAttribute("Material Type")>
        <cDescriptionAttribute("Material Type to be used for this Pier.")>
        Public Property Material As String
            Get
                Return Parent.Material
            End Get
            Set(value As String)
                Parent.Material = value
            End Set
        End Property
        Private Function ShouldSerializeMaterial() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Tagged with the Length unit type through cUnit, which the pier's tab properties do not
        ''' carry.
        ''' </summary>
        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.ReadOnly(False)>
        <cCategoryAttribute(CategoryGeneral)>
        <cDisplayNameAttribute("Total Height, H")>
        <cDescriptionAttribute("Total Height of the Pier from Top of Deck.")>
        <System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
        <cUnit(cDisplayUnit.eType.Length)>
        Public Property TotalHeight As Double
            Get
                Return Parent.TotalHeight
            End Get
            Set(value As Double)
                Parent.TotalHeight = value
            End Set
        End Property
        Private Function ShouldSerializeTotalHeight() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Only calls the base; it runs from the constructor after Parent is set.
        ''' </summary>
        Friend Overrides Sub UpdateBrowsableProperties()
            MyBase.UpdateBrowsableProperties()
        End Sub

        Public Class cDisplayNameAttribute
            Inherits cDisplayNameAttributeBase
            Public Sub New(ByVal DisplayText As String)
                MyBase.New(DisplayText)
            End Sub
            Protected Overrides ReadOnly Property MyType As Type
                Get
                    Return GetType(cPylon.cTabProperties)
                End Get
            End Property
        End Class
        ''' <summary>
        ''' Lists Material, then TotalHeight; Name is not in the list. The lambdas reference the
        ''' properties in code, so renaming one breaks compilation here.
        ''' </summary>
        Public Class PropertyNameSorter
            Inherits cPropertyNameSorterBase
            Public Sub New()
                SortOrder = {GetPropertyName(Function(obj As cPylon.cTabProperties) obj.Material),
                             GetPropertyName(Function(obj As cPylon.cTabProperties) obj.TotalHeight)
                             }
            End Sub
        End Class

    End Class

End Class
