Imports System.ComponentModel

''' <summary>
''' Property-grid description whose text is translated (cI18N.GT) in the context of the owning
''' class (MyType).
''' </summary>
<AttributeUsage(AttributeTargets.All)>
Partial Public MustInherit Class cDescriptionAttributeBase
    Inherits DescriptionAttribute

    Public Sub New(ByVal Description As String)
        MyBase.New(Description)
    End Sub

    ''' <summary>The class the text belongs to.</summary>
    Protected Overridable ReadOnly Property MyType As Type
        Get
            Return Me.GetType()
        End Get
    End Property

    Public Overrides ReadOnly Property Description As String
        Get
            Return cI18N.GT(MyBase.DescriptionValue, MyType.FullName)
        End Get
    End Property
End Class

''' <summary>
''' Property-grid category, translated in the context of MyType; the "\NN" that orders the
''' categories ("General\11") is not shown.
''' </summary>
<AttributeUsage(AttributeTargets.All)>
Partial Public MustInherit Class cCategoryAttributeBase
    Inherits CategoryAttribute

    Public Sub New(ByVal CategoryData As String)
        MyBase.New(CategoryData)
    End Sub

    Protected Overridable ReadOnly Property MyType As Type
        Get
            Return Me.GetType()
        End Get
    End Property

    Protected Overrides Function GetLocalizedString(ByVal value As String) As String
        Return cI18N.GT(Text.RegularExpressions.Regex.Replace(value, "\\\d+$", ""), MyType.FullName)
    End Function
End Class

''' <summary>Property-grid display name, translated in the context of MyType.</summary>
<AttributeUsage(AttributeTargets.All)>
Partial Public MustInherit Class cDisplayNameAttributeBase
    Inherits DisplayNameAttribute

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal DisplayText As String)
        MyBase.New(DisplayText)
    End Sub

    Protected Overridable ReadOnly Property MyType As Type
        Get
            Return Me.GetType()
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Return cI18N.GT(MyBase.DisplayNameValue, MyType.FullName)
        End Get
    End Property
End Class

''' <summary>How a property shows as a column of the user tables.</summary>
<AttributeUsage(AttributeTargets.All)>
Partial Public MustInherit Class cUserTableAttributeBase
    Inherits Attribute

    Private ReadOnly m_DefaultUserFieldName As String
    Private ReadOnly m_ShowField As Boolean
    Private ReadOnly m_RepeatFieldAtTableBreaks As Boolean

    Public Sub New(ByVal DefaultUserFieldName As String, ByVal ShowField As Boolean, Optional ByVal RepeatFieldAtTableBreaks As Boolean = False)
        m_DefaultUserFieldName = DefaultUserFieldName
        m_ShowField = ShowField
        m_RepeatFieldAtTableBreaks = RepeatFieldAtTableBreaks
    End Sub

    Protected Overridable ReadOnly Property MyType As Type
        Get
            Return Me.GetType()
        End Get
    End Property

    ''' <summary>The column title, translated in the context of MyType.</summary>
    Public ReadOnly Property DefaultUserFieldName As String
        Get
            Return cI18N.GT(m_DefaultUserFieldName, MyType.FullName)
        End Get
    End Property

    Public ReadOnly Property ShowField As Boolean
        Get
            Return m_ShowField
        End Get
    End Property

    Public ReadOnly Property RepeatFieldAtTableBreaks As Boolean
        Get
            Return m_RepeatFieldAtTableBreaks
        End Get
    End Property
End Class

''' <summary>The text that names a class (a type choice in a list), its base type and its place in the list.</summary>
<AttributeUsage(AttributeTargets.Class, Inherited:=False)>
Partial Public MustInherit Class cClassTypeTextAttributeBase
    Inherits Attribute

    Private ReadOnly m_TypeText As String

    Public Sub New(ByVal typeText As String, Optional ByVal baseType As Type = Nothing, Optional ByVal sortOrder As Integer = 0, Optional ByVal isDefaultType As Boolean = False)
        m_TypeText = typeText
        Me.BaseType = baseType
        Me.SortOrder = sortOrder
        Me.IsDefaultType = isDefaultType
    End Sub

    Protected Overridable ReadOnly Property MyType As Type
        Get
            Return Me.GetType()
        End Get
    End Property

    Public ReadOnly Property TypeText As String
        Get
            Return cI18N.GT(m_TypeText, MyType.FullName)
        End Get
    End Property

    Public ReadOnly Property BaseType As Type
    Public ReadOnly Property SortOrder As Integer
    Public ReadOnly Property IsDefaultType As Boolean
End Class

''' <summary>The kind of unit a property holds (cGlobalConverter shows it in display units).</summary>
<AttributeUsage(AttributeTargets.Property Or AttributeTargets.Field)>
Partial Public Class cUnitAttribute
    Inherits Attribute

    Public Sub New(ByVal unitType As cDisplayUnit.eType)
        Me.UnitType = unitType
    End Sub

    Public ReadOnly Property UnitType As cDisplayUnit.eType

    ''' <summary>The kind the value is converted as (the same as UnitType).</summary>
    Public ReadOnly Property CurrentUnitsType As cDisplayUnit.eType
        Get
            Return UnitType
        End Get
    End Property

    ''' <summary>How a value is held to MinimumValue (database units).</summary>
    Public Enum eCheckMin
        None = 0
        MustBeGt = 1
        MustBeGtOrEq = 2
    End Enum

    ''' <summary>How a value is held to MaximumValue (database units).</summary>
    Public Enum eCheckMax
        None = 0
        MustBeLt = 1
        MustBeLtOrEq = 2
    End Enum

    Public Property MinimumValueCheck As eCheckMin = eCheckMin.None
    Public Property MinimumValue As Double
    Public Property MaximumValueCheck As eCheckMax = eCheckMax.None
    Public Property MaximumValue As Double

    ''' <summary>The unit kind of a property descriptor, NoUnit where it has no cUnit attribute.</summary>
    Friend Shared Function GetUnitType(ByVal pd As PropertyDescriptor) As cDisplayUnit.eType
        If pd IsNot Nothing Then
            Dim a = TryCast(pd.Attributes(GetType(cUnitAttribute)), cUnitAttribute)
            If a IsNot Nothing Then Return a.UnitType
        End If
        Return cDisplayUnit.eType.NoUnit
    End Function
End Class
