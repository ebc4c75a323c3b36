' A circular column cross-section whose own state is limited to the Circular type and solid-circle
' image set at construction. SubPropertyObject returns cTabProperties, a property-grid view that
' reads and writes straight through to this object. Its PropertyNameSorter fixes the display
' order, and its display-name attribute is bound to the view's type. The XML methods write an
' empty node and skip one when reading.
Imports System.ComponentModel
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil
Imports ZENLELIX.NAUtil.Gr2D

Public Class ColumnXSCircular
    Inherits ColumnXSBase


    Public Overrides Sub AddToXMLStream(ByVal inStream As cXMLStream, ByVal inTag As String, ByVal inTab As String)

        inStream.WriteNodeStart(inTag, inTab)

        inStream.WriteNodeEnd(inTag, inTab)

    End Sub

    ''' <summary>
    ''' Consumes lines up to inEndTag without reading values, so the stream stays aligned with the
    ''' empty node AddToXMLStream writes.
    ''' </summary>
    Public Overrides Sub ExtractFromXMLStream(ByVal inStream As cXMLStream, ByVal inEndTag As String)

        While inStream.EOF = False

            inStream.ReadNextLine()
            Dim tagText As String = inStream.TagText

            Select Case tagText

                Case inEndTag
                    Exit While

            End Select

        End While


    End Sub

    Friend Function GetGraphicModel() As cGraphicModel

        Dim outGraphics As New cGraphicModel()

        Return outGraphics

    End Function

    ''' <summary>
    ''' A new view is built on each call; it wraps this object rather than copying it, so grid edits
    ''' land on the column directly.
    ''' </summary>
    Public Overrides Function SubPropertyObject() As cSubProperyObject
        Return New cTabProperties(Me, "Properties")
    End Function


#Region " cTabProperties "

    ''' <summary>
    ''' The TypeConverter attribute makes the grid order the properties through PropertyNameSorter.
    ''' </summary>
    <TypeConverter(GetType(cTabProperties.PropertyNameSorter))> _
    Private Class cTabProperties
        Inherits cSubProperyObject

        Protected Const CategoryGeneral As String = "General\11"
        Protected Const CategoryType As String = "Type\10"
        Protected Const CategoryDimensions As String = "Dimensions\2"

        Public Parent As ColumnXSCircular

        Public Sub New(ByVal inObj As ColumnXSCircular, ByVal inCap As String)
            Parent = inObj
            Caption = inCap
            UpdateBrowsableProperties()

        End Sub


#Region " General "

        <[ReadOnly](False)> _
        <cCategoryAttribute(CategoryGeneral)> _
        <cDisplayNameAttribute("Name")> _
        <cDescriptionAttribute("Name of Column.")> _
        <Browsable(True)> _
        Public Overrides Property Name() As String
            Get
                Return Parent.Name
            End Get
            Set(ByVal value As String)
                Parent.Name = value
            End Set
        End Property
        ''' <summary>
        ''' Returning False keeps the grid from treating the value as changed from a default, so it
        ''' is not shown bold.
        ''' </summary>
        Private Function ShouldSerializeName() As Boolean
            ShouldSerializeName = False
        End Function
#End Region

#Region " Section "

        ''' <summary>
        ''' Read-only in the grid; the value comes from the constructor default or from a copy
        ''' source.
        ''' </summary>
        <[ReadOnly](True)> _
            <cCategoryAttribute(CategoryType)> _
            <cDisplayNameAttribute("Column Type")> _
            <cDescriptionAttribute("Type of Column.")> _
            <Browsable(True)> _
        <TypeConverter(GetType(cEnumTypeConverter))> _
        Public Property ColumnXSType As XSTypes
            Get
                Return Parent.ColumnXSType
            End Get
            Set(value As XSTypes)
                Parent.ColumnXSType = value
            End Set
        End Property
        Private Function ShouldSerializeColumnType() As Boolean
            ShouldSerializeColumnType = False
        End Function

        ''' <summary>
        ''' With two or more JoinObjLengthChildren, returns the larger of the first and last
        ''' LineObjectLength values (first 6.0, last 8.5 gives 8.5). With exactly one, returns its
        ''' value, and the cast throws if it is not a LineObjectLength. With none, or when the first
        ''' or last is not a LineObjectLength, the getter ends without a Return and yields 0.
        ''' </summary>
        <[ReadOnly](False)> _
                <cCategoryAttribute(CategoryDimensions)> _
                <cDisplayNameAttribute("Total Height, H")> _
                <cDescriptionAttribute("Total height of column.")> _
                <Browsable(True)> _
                <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))> _
                <TypeConverter(GetType(cGlobalConverter))> _
                Public Property TotalHeight As Double
            Get
                If Parent.JoinObjLengthChildren.Count() > 1 Then
                    Dim ln As LineObjectLength = TryCast(Parent.JoinObjLengthChildren(0), LineObjectLength)
                    Dim ln2 As LineObjectLength = TryCast(Parent.JoinObjLengthChildren(Parent.JoinObjLengthChildren.Count - 1), LineObjectLength)

                    If ln IsNot Nothing AndAlso ln2 IsNot Nothing Then
                        Dim z1 As Double = ln.Value
                        Dim z2 As Double = ln2.Value
                        If z2 > z1 Then
                            Return z2
                        Else
                            Return z1
                        End If
                    End If
                Else
                    If Parent.JoinObjLengthChildren.Count() = 1 Then
                        Return CType(Parent.JoinObjLengthChildren(0), LineObjectLength).Value
                    End If
                End If

            End Get
            Set(value As Double)
                ' Only the first child is written. With children 6.0 and 8.5, setting 10 reads
                ' back 10, but setting 7 still reads back 8.5. With no children the value is
                ' dropped.
                If Parent.JoinObjLengthChildren.Count() > 0 Then
                    CType(Parent.JoinObjLengthChildren(0), LineObjectLength).Value = value
                End If
            End Set
        End Property
        Private Function ShouldSerializeTotalHeight() As Boolean
            ShouldSerializeTotalHeight = False
        End Function

        <[ReadOnly](False)> _
                <cCategoryAttribute(CategoryDimensions)> _
                <cDisplayNameAttribute("Taper Height")> _
                <cDescriptionAttribute("Taper height of column.")> _
                <Browsable(True)> _
                <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))> _
                <TypeConverter(GetType(cGlobalConverter))> _
                Public Property Circular As Double
            Get

            End Get
            Set(value As Double)

            End Set
        End Property
        Private Function ShouldSerializeCircular() As Boolean
            ShouldSerializeCircular = False
        End Function

        <[ReadOnly](False)> _
                <cCategoryAttribute(CategoryDimensions)> _
                <cDisplayNameAttribute("Taper End Height")> _
                <cDescriptionAttribute("Taper end height of column.")> _
                <Browsable(True)> _
                <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))> _
                <TypeConverter(GetType(cGlobalConverter))> _
                Public Property CircularEnd As Double
            Get

            End Get
            Set(value As Double)

            End Set
        End Property
        Private Function ShouldSerializeCircularEnd() As Boolean
            ShouldSerializeCircularEnd = False
        End Function

#End Region


        Friend Overrides Sub UpdateBrowsableProperties()
            MyBase.UpdateBrowsableProperties()

        End Sub

#Region " Class cDisplayNameAttribute "

        Public Class cDisplayNameAttribute

            Inherits cDisplayNameAttributeBase

            Public Sub New(ByVal DisplayText As String)
                MyBase.New(DisplayText)
            End Sub

            ''' <summary>
            ''' Tells the base attribute class which view type these display names belong to.
            ''' </summary>
            Protected Overrides ReadOnly Property MyType() As System.Type

                Get
                    Return GetType(ColumnXSCircular.cTabProperties)
                End Get
            End Property
        End Class

#End Region

#Region " Class PropertyNameSorter "
        Public Class PropertyNameSorter
            Inherits cPropertyNameSorterBase
            Public Sub New()
                ' Each lambda names one property through GetPropertyName, giving the order Name,
                ' ColumnXSType, TotalHeight, Circular, CircularEnd.
                Me.SortOrder = New String() {
                    GetPropertyName(Of cTabProperties, String)(Function(obj As cTabProperties) obj.Name), _
                    GetPropertyName(Of cTabProperties, ColumnXSBase.XSTypes)(Function(obj As cTabProperties) obj.ColumnXSType), _
                    GetPropertyName(Of cTabProperties, Double)(Function(obj As cTabProperties) obj.TotalHeight), _
                    GetPropertyName(Of cTabProperties, Double)(Function(obj As cTabProperties) obj.Circular), _
                    GetPropertyName(Of cTabProperties, Double)(Function(obj As cTabProperties) obj.CircularEnd)}
            End Sub
        End Class

#End Region
    End Class
#End Region

#Region " Constructors "

    Public Sub New()
        Me.New(True)
    End Sub

    ''' <summary>
    ''' ColumnXSBase.New(False) skips its own Initialize, so Initialize runs at most once, from
    ''' here.
    ''' </summary>
    Public Sub New(ByVal DoInitialize As Boolean)
        MyBase.New(False)
        If DoInitialize Then Initialize()
    End Sub

    Public Sub New(ByVal value As ColumnXSCircular)
        MyBase.New(False)
        InitializeMeFrom(value)
    End Sub

    ''' <summary>
    ''' ColumnXSBase has already copied ColumnXSType from any ColumnXSBase source and run its own
    ''' defaults. Circular and the solid-circle image are set only when the source is not a
    ''' ColumnXSCircular. A different ColumnXSBase source therefore has its copied type overwritten
    ''' with Circular.
    ''' </summary>
    Protected Overrides Sub InitializeMeFrom(ByVal inValue As cModelBase)
        MyBase.InitializeMeFrom(inValue)

        Dim isDefault As Boolean = True

        If inValue IsNot Nothing Then
            Dim MyValue As ColumnXSCircular
            MyValue = TryCast(inValue, ColumnXSCircular)
            If MyValue IsNot Nothing Then
                isDefault = False
            End If
        End If

        If isDefault = True Then
            ColumnXSType = ColumnXSBase.XSTypes.Circular
            MyBase.ImageName = "Pier_Solid_Circle"

            InitializeDefaultValues()

        End If

    End Sub

    Private Sub InitializeDefaultValues()

    End Sub

    Public Overrides Function Clone() As cModelBase
        Return New ColumnXSCircular(Me)
    End Function

#End Region


End Class
