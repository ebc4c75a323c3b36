' Models a column as a line object that carries a reference Z level, a total height, a shape type
' and a rigid offset at each end, and turns it into an analysis frame. An instance is built in one
' of two ways: it runs Initialize, or it copies another column through InitializeMeFrom, which
' Clone also uses. MakeFrameObject takes the end coordinates, a section and a model from the
' caller and builds a frame whose two ends share one section.
Imports ZENLELIX.ZenvoTia

Public Class ColumnBase
    Inherits LineObject

#Region "Data Members"

    Public RefZLevel As Double
    Public TotalHeight As Double

    ''' <summary>
    ''' The description attributes supply the text shown for each shape choice, such as "Flared Top"
    ''' for FlaredTop.
    ''' </summary>
    Enum ColumnTypes As Integer
        <cDescriptionAttribute("Uniform")> Uniform
        <cDescriptionAttribute("Flared Top")> FlaredTop
        <cDescriptionAttribute("Flared Bottom")> FlaredBottom
        <cDescriptionAttribute("Tapered")> Tapered
    End Enum
    Public ColumnType As ColumnTypes
    Public StartRigidOffset As Double
    Public EndRigidOffset As Double


#End Region

#Region " Constructors "
    Public Sub New()
        Me.New(True)
    End Sub

    ''' <summary>
    ''' Passes False to the base constructor and calls Initialize here only when asked, so a caller
    ''' can create a bare object and fill it afterwards.
    ''' </summary>
    Public Sub New(ByVal DoInitialize As Boolean)
        MyBase.New(False)
        If DoInitialize Then Initialize()
    End Sub

    Public Sub New(ByVal value As ColumnBase)
        MyBase.New(False)
        InitializeMeFrom(value)
    End Sub

    ''' <summary>
    ''' Copies RefZLevel, TotalHeight, ColumnType and the rigid offsets from another ColumnBase after the base
    ''' fields. Any other source gets the defaults instead.
    ''' </summary>
    Protected Overrides Sub InitializeMeFrom(ByVal inValue As cModelBase)
        MyBase.InitializeMeFrom(inValue)
        Dim DoInitializeThisClass As Boolean = True
        If inValue IsNot Nothing Then
            Dim LocalVar As ColumnBase = TryCast(inValue, ColumnBase)
            If LocalVar IsNot Nothing Then
                DoInitializeThisClass = False
                With LocalVar
                    RefZLevel = .RefZLevel
                    TotalHeight = .TotalHeight
                    ColumnType = .ColumnType
                    StartRigidOffset = .StartRigidOffset
                    EndRigidOffset = .EndRigidOffset
                End With
            End If
        End If
        If DoInitializeThisClass Then
            InitializeDefaultValues()
        End If
    End Sub

    Private Sub InitializeDefaultValues()
    End Sub
#End Region

    Public Overrides Function Clone() As cModelBase
        Return New ColumnBase(Me)
    End Function

    ''' <summary>
    ''' Both ends get the same section, sized from the maximum depth and width of inXS and named
    ''' from the column name plus "-XS" (a column named C1 gives C1-XS). Any variation across inXS
    ''' is therefore not carried into the frame. The frame property is then looked up in inMod from
    ''' that start and end pair.
    ''' </summary>
    Public Overrides Function MakeFrameObject(ByVal inX1 As Double, ByVal inY1 As Double, ByVal inZ1 As Double, ByVal inX2 As Double, ByVal inY2 As Double, ByVal inZ2 As Double, ByVal inXS As LineObjectSection, ByVal inMod As cSapModel) As cSAPFrame
        Dim ReturnVal As New cSAPFrame
        With ReturnVal
            .Name = Name
            .Pt1 = New cSAPPoint(inX1, inY1, inZ1)
            .Pt2 = New cSAPPoint(inX2, inY2, inZ2)
            .StartXs = New cFrameSection(Name & "-XS", eStandardMatUsage.Pier, inXS.GetMaxDepth, inXS.GetMaxWidth)
            .EndXs = New cFrameSection(Name & "-XS", eStandardMatUsage.Pier, inXS.GetMaxDepth, inXS.GetMaxWidth)
            .FrameProp = inMod.GetFrameProperty(eStandardMatUsage.Pier, .StartXs, .EndXs)
            .XSAngle = 0
            ' Tags the frame with the name of the column's stage group.
            .AddGroup(StageGroup.Name)
        End With
        Return ReturnVal
    End Function

End Class
