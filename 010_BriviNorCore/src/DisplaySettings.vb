' Display preferences for the bridge model views, built on cDisplaySettings. Construction runs
' InititializeDefaults, which sets the base defaults first, then visibility flags, a new
' cModelViewSetting and symbol sizes, and finally a white background through LoadDefault. The
' nested attribute classes only tie their base attributes to DisplaySettings through MyType. The
' GetObjectDisplayProps overloads and GetColorForObjectTag turn a component's selection state and
' display colour into fill and line colours.
Imports System.Drawing
Imports System.Drawing.Printing
Imports ZENLELIX.NAUtil.Gr3D
Imports ZENLELIX.ZenvoTia
Imports System.ComponentModel


<TypeConverter(GetType(DisplaySettings.PropertyNameSorter))>
<cClassIDAttribute("6c8c25db-144f-4535-9f1a-731884f84ee9")>
Public Class DisplaySettings
    Inherits cDisplaySettings

    Const s_ClassVersion As Integer = 1

    Public ViewSetting As cModelViewSetting

    Public Class PropertyNameSorter
        Inherits cPropertyNameSorterBase

        ''' <summary>
        ''' The sort order is empty, so no explicit property order is given.
        ''' </summary>
        Public Sub New()
            SortOrder = {}
        End Sub
    End Class

    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase

        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub

        Protected Overrides ReadOnly Property MyType As System.Type
            Get
                Return GetType(DisplaySettings)
            End Get
        End Property
    End Class

    Public Class cCategoryAttribute
        Inherits cCategoryAttributeBase

        Public Sub New(ByVal CategoryData As String)
            MyBase.New(CategoryData)
        End Sub

        Protected Overrides ReadOnly Property MyType As System.Type
            Get
                Return GetType(DisplaySettings)
            End Get
        End Property

        ''' <summary>
        ''' Looks up the translated category text, keyed by the category and this settings type's
        ''' full name.
        ''' </summary>
        Public ReadOnly Property Description As String
            Get
                Return cI18N.GT(Me.Category, MyType.FullName)
            End Get
        End Property
    End Class

    Public Class cDisplayNameAttribute
        Inherits cDisplayNameAttributeBase
        Public Sub New(ByVal DisplayText As String)
            MyBase.New(DisplayText)
        End Sub

        Protected Overrides ReadOnly Property MyType As System.Type
            Get
                Return GetType(DisplaySettings)
            End Get
        End Property

    End Class

    Public Class cUserTableAttribute
        Inherits cUserTableAttributeBase

        Public Sub New(ByVal DefaultUserFieldName As String, ByVal ShowField As Boolean, Optional ByVal RepeatFieldAtTableBreaks As Boolean = False)
            MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
        End Sub

        Protected Overrides ReadOnly Property MyType As System.Type
            Get
                Return GetType(DisplaySettings)
            End Get
        End Property
    End Class


    Public Sub New()
        MyBase.New()
        InititializeDefaults()
    End Sub

    ''' <summary>
    ''' Base defaults run first so the values set here overwrite them; LoadDefault runs last, so
    ''' BackColor is White after every reset.
    ''' </summary>
    Public Overrides Sub InititializeDefaults()
        MyBase.InititializeDefaults()

        Me.ShowColorScale = False
        Me.AutoAssignBend = True
        Me.AutoAssignReducer = True

        Me.ShowMultiWidows = True
        Me.ShowFrames = True
        Me.ShowPipes = True
        Me.ShowLinks = True

        ' A fresh view setting replaces any earlier one, so camera state is lost on reset.
        Me.ViewSetting = New cModelViewSetting

        With Me.Sizes
            .ShrinkOffset = 75
            .AxisLength = 300
            .PointSymbSize = 25
            .PointTextOffset = 75
            .SegmentTextOffset = 75
            .SlectedPipeDiaFactor = 1.0#
            .ReactionArrowLength = 300
        End With
        Me.LoadDefault()
    End Sub

    Public Sub LoadDefault()
        Me.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Same as LoadDefault, which already sets a white background.
    ''' </summary>
    Public Sub LoadWhiteBackground()
        Me.LoadDefault()
    End Sub

    Private _BackColor As Color
    ''' <summary>
    ''' Not shown in property grids; it is set in code or through LoadDefault.
    ''' </summary>
    <Browsable(False)>
    Public Property BackColor() As Color
        Get
            Return _BackColor
        End Get
        Set(ByVal value As Color)
            _BackColor = value
        End Set
    End Property

    ''' <summary>
    ''' Fixed colours for drawing without a component: slate grey fill and black edges.
    ''' </summary>
    Public Overloads Function GetObjectDisplayProps() As cObjDisplayOpt
        Dim res As New cObjDisplayOpt
        res.FillColor = Color.SlateGray
        res.LineColor = Color.Black
        res.UsePointColor = False

        Return res
    End Function

    ''' <summary>
    ''' Selection wins over every other rule: a selected component returns IndianRed fill and
    ''' Magenta lines at once. Otherwise the fill is slate grey, replaced by the component's own
    ''' DisplayColor only when inDisplaySettings (not Me) shows ColorByBridgeObjID. The line colour
    ''' stays slate grey.
    ''' </summary>
    Public Overloads Function GetObjectDisplayProps(inObj As cBridgeComponent, inDisplaySettings As DisplaySettings) As cObjDisplayOpt

        Dim dc As New cObjDisplayOpt
        dc.FillColor = Color.SlateGray
        dc.LineColor = Color.SlateGray
        dc.UsePointColor = False
        If inObj.Selected Then
            dc.FillColor = Color.IndianRed
            dc.LineColor = Color.Magenta
            Return dc
        End If

        Select Case inDisplaySettings.DisplayedItem

            Case eViewDisplayItemTypes.ColorByBridgeObjID
                dc.FillColor = inObj.DisplayColor
        End Select

        Return dc
    End Function

    ''' <summary>
    ''' inTag is not read; every tag yields the component's display colour as an ARGB integer.
    ''' </summary>
    Public Function GetColorForObjectTag(inObj As cBridgeComponent,
                                         inTag As BridgeObjectDisplayTags) As Integer
        Return inObj.DisplayColor.ToArgb
    End Function


End Class
