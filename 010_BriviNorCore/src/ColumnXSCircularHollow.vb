' A hollow circular column cross-section built like the solid one: its defaults set the
' CircularHollow type and hollow-circle image. SubPropertyObject returns a pass-through grid view
' that shows only Name and the read-only type, ordered by its sorter. The XML methods write an
' empty node and skip one when reading.
Imports System.ComponentModel
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil
Imports ZENLELIX.NAUtil.Gr2D

Public Class ColumnXSCircularHollow
    Inherits ColumnXSBase



    ''' <summary>
    ''' Writes an empty node; ExtractFromXMLStream reads up to inEndTag so the caller's stream stays
    ''' aligned.
    ''' </summary>
    Public Overrides Sub AddToXMLStream(ByVal inStream As cXMLStream, ByVal inTag As String, ByVal inTab As String)

        inStream.WriteNodeStart(inTag, inTab)

        inStream.WriteNodeEnd(inTag, inTab)

    End Sub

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
    ''' A new view is built on each call, wrapping this object, so grid edits go straight to it.
    ''' </summary>
    Public Overrides Function SubPropertyObject() As cSubProperyObject
        Return New cTabProperties(Me, "Properties")
    End Function


#Region " cTabProperties "

    <TypeConverter(GetType(cTabProperties.PropertyNameSorter))> _
    Private Class cTabProperties
        Inherits cSubProperyObject

        Protected Const CategoryGeneral As String = "General\11"
        Protected Const CategoryType As String = "Type\10"
        Protected Const CategoryDimensions As String = "Dimensions\2"

        Public Parent As ColumnXSCircularHollow

        Public Sub New(ByVal inObj As ColumnXSCircularHollow, ByVal inCap As String)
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
        ''' Returning False keeps the grid from showing the value as changed from a default.
        ''' </summary>
        Private Function ShouldSerializeName() As Boolean
            ShouldSerializeName = False
        End Function
#End Region

#Region " Section "

        ''' <summary>
        ''' Read-only in the grid; set by the constructor default or copied by ColumnXSBase.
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

        Private Function ShouldSerializeTotalHeight() As Boolean
            ShouldSerializeTotalHeight = False
        End Function
        Private Function ShouldSerializeTaperHeight() As Boolean
            ShouldSerializeTaperHeight = False
        End Function
        Private Function ShouldSerializeTaperEndHeight() As Boolean
            ShouldSerializeTaperEndHeight = False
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

            Protected Overrides ReadOnly Property MyType() As System.Type

                Get
                    ' Binds these display names to this class's own cTabProperties, which is
                    ' separate from the solid section's view.
                    Return GetType(ColumnXSCircularHollow.cTabProperties)
                End Get
            End Property
        End Class

#End Region

#Region " Class PropertyNameSorter "
        Public Class PropertyNameSorter
            Inherits cPropertyNameSorterBase
            Public Sub New()
                ' The grid order is Name, then ColumnXSType.
                Me.SortOrder = New String() {
                    GetPropertyName(Of cTabProperties, String)(Function(obj As cTabProperties) obj.Name), _
                    GetPropertyName(Of cTabProperties, ColumnXSBase.XSTypes)(Function(obj As cTabProperties) obj.ColumnXSType)}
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
    ''' ColumnXSBase.New(False) does not initialize, so Initialize runs once, from this constructor.
    ''' </summary>
    Public Sub New(ByVal DoInitialize As Boolean)
        MyBase.New(False)
        If DoInitialize Then Initialize()
    End Sub

    Public Sub New(ByVal value As ColumnXSCircularHollow)
        MyBase.New(False)
        InitializeMeFrom(value)
    End Sub

    ''' <summary>
    ''' CircularHollow and the hollow image are set only when the source is not a
    ''' ColumnXSCircularHollow. A different ColumnXSBase source has its type copied by the base and
    ''' then replaced here.
    ''' </summary>
    Protected Overrides Sub InitializeMeFrom(ByVal inValue As cModelBase)
        MyBase.InitializeMeFrom(inValue)

        Dim isDefault As Boolean = True

        If inValue IsNot Nothing Then
            Dim MyValue As ColumnXSCircularHollow
            MyValue = TryCast(inValue, ColumnXSCircularHollow)
            If MyValue IsNot Nothing Then
                isDefault = False
            End If
        End If

        If isDefault = True Then
            ColumnXSType = ColumnXSBase.XSTypes.CircularHollow
            MyBase.ImageName = "Pier_Hollow_Circle"

            InitializeDefaultValues()

        End If

    End Sub

    Private Sub InitializeDefaultValues()
        Dim lnFactor As Double = xApp.GetLengthFactor()

    End Sub

    Public Overrides Function Clone() As cModelBase
        Return New ColumnXSCircularHollow(Me)
    End Function

#End Region

End Class
