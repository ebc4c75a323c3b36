' Provides the property-grid layer for cPierCircularHollow: attribute classes that tie
' description, category, display name and user-table metadata to this type, and a private tab
' object that exposes the pier's values for editing. cTabProperties keeps a reference to the pier
' and passes every get and set straight through to it, so edits in the grid change the pier itself
' and nothing has to be copied back. Attributes on each forwarded property choose its category,
' label, editor, converter and display unit. The nested PropertyNameSorter sets the order in which
' those properties are listed.
Option Explicit On

Imports ZENLELIX.NAUtil
Imports ZENLELIX.ZenvoTia


''' <summary>
''' Defines a circular hollow pier, where the diameter and thickness are the same along
''' the height of the pier.
''' </summary>
Partial Public Class cPierCircularHollow
  Inherits cPierCircularSolid

#Region "Attribute Classes"
  ''' <summary>
  ''' Passes the description text to the base and reports cPierCircularHollow as its MyType; the
  ''' category, display-name and user-table classes below follow the same pattern.
  ''' </summary>
  Public Class cDescriptionAttribute : Inherits cDescriptionAttributeBase
    Public Sub New(Description As String)
      MyBase.New(Description)
    End Sub

    Protected Overrides ReadOnly Property MyType As Type
      Get
        Return GetType(cPierCircularHollow)
      End Get
    End Property

  End Class ' cDescriptionAttribute

  Public Class cCategoryAttribute : Inherits cCategoryAttributeBase
    Public Sub New(CategoryData As String)
      MyBase.New(CategoryData)
    End Sub

    Protected Overrides ReadOnly Property MyType As Type
      Get
        Return GetType(cPierCircularHollow)
      End Get
    End Property

    Public ReadOnly Property Description As String
      Get
        ' Passes the category text and the full name of the type from MyType to cI18N.GT; that
        ' name is the pier class's name, not the attribute's.
        Return cI18N.GT(Me.Category, Me.MyType.FullName)
      End Get
    End Property
  End Class ' cCategoryAttribute

  Public Class cDisplayNameAttribute : Inherits cDisplayNameAttributeBase
    Public Sub New(DisplayText As String)
      MyBase.New(DisplayText)
    End Sub

    Protected Overrides ReadOnly Property MyType As Type
      Get
        Return GetType(cPierCircularHollow)
      End Get
    End Property
  End Class ' cDisplayNameAttribute

  Public Class cUserTableAttribute : Inherits cUserTableAttributeBase
    ''' <summary>
    ''' RepeatFieldAtTableBreaks defaults to False when omitted; all three arguments go unchanged to
    ''' the base.
    ''' </summary>
    Public Sub New(DefaultUserFieldName As String, ShowField As Boolean, Optional RepeatFieldAtTableBreaks As Boolean = False)
      MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
    End Sub

    Protected Overrides ReadOnly Property MyType As Type
      Get
        Return GetType(cPierCircularHollow)
      End Get
    End Property
  End Class ' cUserTableAttribute
#End Region

#Region "Sub-Property Class"
  <System.ComponentModel.TypeConverter(GetType(cPierCircularHollow.cTabProperties.PropertyNameSorter))>
  Private Class cTabProperties : Inherits cSubProperyObject

    ''' <summary>
    ''' The text after the backslash differs by group, 3 for General, 2 for the bottom and 1 for the
    ''' top, and these constants are the only place this tab sets it.
    ''' </summary>
    Protected Const CategoryGeneral As String = "General\3"
    Protected Const CategorySizeAtBottom As String = "Size at Bottom\2"
    Protected Const CategorySizeAtTop As String = "Size at Top\1"

    ''' <summary>
    ''' Every forwarded property dereferences this without a null check, so it must be set before
    ''' any of them is used.
    ''' </summary>
    Private _Parent As cPierCircularHollow

    <System.ComponentModel.Browsable(False)>
    Public Property Parent As cPierCircularHollow
      Get
        Return _Parent
      End Get
      Set(value As cPierCircularHollow)
        _Parent = value
      End Set
    End Property

    ''' <summary>
    ''' Parent is assigned before UpdateBrowsableProperties runs, so the update already sees the
    ''' pier it wraps.
    ''' </summary>
    Public Sub New(inObj As cPierCircularHollow, inCap As String)
      Parent = inObj
      Caption = inCap
      UpdateBrowsableProperties()
    End Sub

    ''' <summary>
    ''' Hidden from the grid, but still passes through to the pier, so code can read or change the
    ''' pier's colour through the tab.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.ReadOnly(False)>
    <cModelNamed.cCategoryAttribute(CategoryGeneral)>
    <cPierCircularHollow.cTabProperties.cDisplayNameAttribute("Color")>
    <cModelNamed.cDescriptionAttribute("Display Color.")>
    Public Property DisplayColor As System.Drawing.Color
      Get
        Return Parent.DisplayColor
      End Get
      Set(value As System.Drawing.Color)
        Parent.DisplayColor = value
      End Set
    End Property
    ''' <summary>
    ''' By the System.ComponentModel ShouldSerialize naming convention, returning False makes the
    ''' grid treat the value as not changed from its default; every forwarded property here does the
    ''' same.
    ''' </summary>
    Private Function ShouldSerializeDisplayColor() As Boolean
      Return False
    End Function ' ShouldSerializeDisplayColor

    ''' <summary>
    ''' Shown but read-only in the grid, with cEnumTypeConverter turning the enum into display text,
    ''' while the setter remains available to code.
    ''' </summary>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.ReadOnly(True)>
    <cModelNamed.cCategoryAttribute(CategoryGeneral)>
    <cPierCircularHollow.cTabProperties.cDisplayNameAttribute("Pier Type")>
    <cModelNamed.cDescriptionAttribute("Section type of the pier.")>
    <System.ComponentModel.TypeConverter(GetType(cEnumTypeConverter))>
    Public Shadows Property PierType As BridgePierType
      Get
        Return Parent.PierType
      End Get
      Set(value As BridgePierType)
        Parent.PierType = value
      End Set
    End Property
    Private Function ShouldSerializePierType() As Boolean
      Return False
    End Function ' ShouldSerializePierType


    ''' <summary>
    ''' Edited with a calculator editor and tagged with cGlobalConverter and a LenStationUnits
    ''' cUnit, as are the four section dimensions below.
    ''' </summary>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.ReadOnly(False)>
    <cModelNamed.cCategoryAttribute(CategoryGeneral)>
    <cPierCircularHollow.cTabProperties.cDisplayNameAttribute("Total Height, H")>
    <cModelNamed.cDescriptionAttribute("Total Height of the Pier from the Top of the Deck.")>
    <System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
    <System.ComponentModel.TypeConverterAttribute(GetType(cGlobalConverter))>
    <cUnit(cDisplayUnit.eType.LenStationUnits)>
    Public Shadows Property TotalHeight As Double
      Get
        Return Parent.TotalHeight
      End Get
      Set(value As Double)
        Parent.TotalHeight = value
      End Set
    End Property
    Private Function ShouldSerializeTotalHeight() As Boolean
      Return False
    End Function ' ShouldSerializeTotalHeight

    ''' <summary>
    ''' The bottom and top thickness share the label "Thickness, t", and only their categories keep
    ''' them apart in the grid.
    ''' </summary>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.ReadOnly(False)>
    <cModelNamed.cCategoryAttribute(CategorySizeAtBottom)>
    <cPierCircularHollow.cTabProperties.cDisplayNameAttribute("Thickness, t")>
    <cModelNamed.cDescriptionAttribute("Thickness of the pier.")>
    <System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
    <System.ComponentModel.TypeConverterAttribute(GetType(cGlobalConverter))>
    <cUnit(cDisplayUnit.eType.LenStationUnits)>
    Public Shadows Property ThicknessBot As Double
      Get
        Return Parent.ThicknessBot
      End Get
      Set(value As Double)
        Parent.ThicknessBot = value
      End Set
    End Property
    Private Function ShouldSerializeThicknessBot() As Boolean
      Return False
    End Function ' ShouldSerializeThicknessBot

    ''' <summary>
    ''' Like the thickness, the bottom and top diameters share one label and are separated only by
    ''' category.
    ''' </summary>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.ReadOnly(False)>
    <cModelNamed.cCategoryAttribute(CategorySizeAtBottom)>
    <cPierCircularHollow.cTabProperties.cDisplayNameAttribute("Diameter, D")>
    <cModelNamed.cDescriptionAttribute("Total section diameter at the bottom of the pier.")>
    <System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
    <System.ComponentModel.TypeConverterAttribute(GetType(cGlobalConverter))>
    <cUnit(cDisplayUnit.eType.LenStationUnits)>
    Public Shadows Property XSDiaBot As Double
      Get
        Return Parent.XSDiaBot
      End Get
      Set(value As Double)
        Parent.XSDiaBot = value
      End Set
    End Property
    Private Function ShouldSerializeXSDiaBot() As Boolean
      Return False
    End Function ' ShouldSerializeXsDiaBot

    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.ReadOnly(False)>
    <cModelNamed.cCategoryAttribute(CategorySizeAtTop)>
    <cPierCircularHollow.cTabProperties.cDisplayNameAttribute("Thickness, t")>
    <cModelNamed.cDescriptionAttribute("Thickness of the pier.")>
    <System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
    <System.ComponentModel.TypeConverterAttribute(GetType(cGlobalConverter))>
    <cUnit(cDisplayUnit.eType.LenStationUnits)>
    Public Shadows Property ThicknessTop As Double
      Get
        Return Parent.ThicknessTop
      End Get
      Set(value As Double)
        Parent.ThicknessTop = value
      End Set
    End Property
    Private Function ShouldSerializeThicknessTop() As Boolean
      Return False
    End Function ' ShouldSerializeThicknessTop

    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.ReadOnly(False)>
    <cModelNamed.cCategoryAttribute(CategorySizeAtTop)>
    <cPierCircularHollow.cTabProperties.cDisplayNameAttribute("Diameter, D")>
    <cModelNamed.cDescriptionAttribute("Total section diameter at the top of the pier.")>
    <System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
    <System.ComponentModel.TypeConverterAttribute(GetType(cGlobalConverter))>
    <cUnit(cDisplayUnit.eType.LenStationUnits)>
    Public Shadows Property XSDiaTop As Double
      Get
        Return Parent.XSDiaTop
      End Get
      Set(value As Double)
        Parent.XSDiaTop = value
      End Set
    End Property
    Private Function ShouldSerializeXSDiaTop() As Boolean
      Return False
    End Function ' ShouldSerializeXSDiaTop

    ''' <summary>
    ''' Only calls the base; the constructor calls it once Parent is set.
    ''' </summary>
    Friend Overrides Sub UpdateBrowsableProperties()
      MyBase.UpdateBrowsableProperties()
    End Sub

    ''' <summary>
    ''' Reports the tab type, not the pier, as MyType, so the display names on the forwarded
    ''' properties belong to cTabProperties, while their categories and descriptions use the
    ''' cModelNamed attributes.
    ''' </summary>
    Public Class cDisplayNameAttribute : Inherits cDisplayNameAttributeBase
      Public Sub New(DisplayText As String)
        MyBase.New(DisplayText)
      End Sub

      Protected Overrides ReadOnly Property MyType As Type
        Get
          Return GetType(cPierCircularHollow.cTabProperties)
        End Get
      End Property
    End Class ' cDisplayNameAttribute

    ''' <summary>
    ''' Lists colour, type and height first, then within each size group the diameter before the
    ''' thickness; taking names from lambdas keeps the order correct when a property is renamed.
    ''' </summary>
    Public Class PropertyNameSorter : Inherits cPropertyNameSorterBase
      Public Sub New()
        Me.SortOrder = {
          GetPropertyName(Of cPierCircularHollow.cTabProperties, System.Drawing.Color)(Function(obj) obj.DisplayColor),
          GetPropertyName(Of cPierCircularHollow.cTabProperties, BridgePierType)(Function(obj) obj.PierType),
          GetPropertyName(Of cPierCircularHollow.cTabProperties, Double)(Function(obj) obj.TotalHeight),
          GetPropertyName(Of cPierCircularHollow.cTabProperties, Double)(Function(obj) obj.XSDiaBot),
          GetPropertyName(Of cPierCircularHollow.cTabProperties, Double)(Function(obj) obj.ThicknessBot),
          GetPropertyName(Of cPierCircularHollow.cTabProperties, Double)(Function(obj) obj.XSDiaTop),
          GetPropertyName(Of cPierCircularHollow.cTabProperties, Double)(Function(obj) obj.ThicknessTop)
        }
      End Sub
    End Class ' PropertyNameSorter
  End Class 'cTabProperties
#End Region

#Region "Property Name Sorter"
  ''' <summary>
  ''' Named by the TypeConverter attribute on cPierCircularHollow, and its SortOrder lists no
  ''' properties.
  ''' </summary>
  Public Class PropertyNameSorter : Inherits cPropertyNameSorterBase
    Public Sub New()
      Me.SortOrder = {
             }
    End Sub
  End Class ' cPropertyNameSorter
#End Region

End Class 'cPierCircularHollow
