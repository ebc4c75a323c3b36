' Models a ground slab in the bridge model by its length, width and thickness, plus the origin
' fields inherited from cBridgeComponent. Copying goes through InitializeMeFrom; when there is
' nothing to copy, the default sizes are scaled to the database length unit. The slab adds nothing
' to model bounds and returns an empty mesh.
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil

<cClassID("7e0dc08d-96f4-410a-b12b-1472145c9tjc")>
Public Class cGround
    Inherits cBridgeComponent
    Private Const s_ClassVersion As Integer = 1
    Private m_LengthLx As Double  '* Length
    Private m_LengthLy As Double  'Width
    Private m_Thickness As Double   'Thickness
#Region "Constructors"
    Public Sub New()
        Me.New(True)
    End Sub
    Public Sub New(ByVal DoInitialize As Boolean)
        MyBase.New(False)
        If DoInitialize Then Initialize()
    End Sub
    Public Sub New(ByVal value As cGround)
        MyBase.New(False)
        InitializeMeFrom(value)
    End Sub
    ''' <summary>
    ''' Here the base class's parameterless constructor runs implicitly and no Initialize call is
    ''' made, so only the name, sizes and origin given as arguments are set.
    ''' </summary>
    Public Sub New(ByVal inName As String, ByVal inLengthLx As Double, ByVal inLengthLy As Double, ByVal inThickness As Double, ByVal inX0 As Double, ByVal inY0 As Double, ByVal inZ0 As Double)
        Me.Name = inName
        m_LengthLx = inLengthLx
        m_LengthLy = inLengthLy
        m_Thickness = inThickness
        m_X0 = inX0
        m_Y0 = inY0
        m_Z0 = inZ0
    End Sub
#End Region
#Region "FromModelbase"
    ''' <summary>
    ''' Only a cGround source supplies the size fields; for Nothing or any other model type,
    ''' unit-scaled defaults are used.
    ''' </summary>
    Protected Overrides Sub InitializeMeFrom(inValue As ZENLELIX.ZenvoTia.cModelBase)
        MyBase.InitializeMeFrom(inValue)
        Dim doDef As Boolean = True
        If inValue IsNot Nothing Then
            Dim sourceGround As cGround = TryCast(inValue, cGround)
            If sourceGround IsNot Nothing Then
                doDef = False
                m_LengthLx = sourceGround.m_LengthLx
                m_LengthLy = sourceGround.m_LengthLy
                m_Thickness = sourceGround.m_Thickness
            End If
        End If
        If doDef Then
            InitializeDefaultValues()
        End If
    End Sub

    ''' <summary>
    '''     For the purposes of file upgrades, why not hard code values instead of relying on the
    '''     defaults of this class?
    '''     
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitializeDefaultValues()
        ' The multiplier converts each base size to the database length unit. For foot, myM is
        ' 1/12, so Lx is 19700/12, about 1641.67, and thickness is 40/12. For centimeter, Lx is
        ' 500×100 = 50000 and thickness is 100. For millimeter, thickness is 1000. Any unit not
        ' listed in the cases leaves all three sizes unchanged.
        Dim myM As Double = 1
        Select Case ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit
            Case ZENLELIX.NAUtil.Common.eLengthUnitType.inch, ZENLELIX.NAUtil.Common.eLengthUnitType.foot
                If ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit = ZENLELIX.NAUtil.Common.eLengthUnitType.foot Then
                    myM = (1 / 12)
                Else
                    myM = 1

                End If
                m_LengthLx = 19700 * myM
                m_LengthLy = 19700 * myM

                m_Thickness = 40 * myM
            Case ZENLELIX.NAUtil.Common.eLengthUnitType.millimeter, ZENLELIX.NAUtil.Common.eLengthUnitType.centimeter, ZENLELIX.NAUtil.Common.eLengthUnitType.meter
                If ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit = ZENLELIX.NAUtil.Common.eLengthUnitType.meter Then
                    myM = 1
                ElseIf ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit = ZENLELIX.NAUtil.Common.eLengthUnitType.centimeter Then
                    myM = 100
                Else
                    myM = 1000
                End If
                m_LengthLx = 500 * myM
                m_LengthLy = 500 * myM
                m_Thickness = 1 * myM
        End Select
    End Sub
#End Region
    ''' <summary>
    ''' The body is empty, so inB comes back untouched and the ground never widens the model bounds.
    ''' </summary>
    Public Overrides Sub UpdateBounds(ByRef inB As ZENLELIX.NAUtil.Gr3D.sBounds3D)
    End Sub
    Public Overrides Function Clone() As ZENLELIX.ZenvoTia.cModelBase
        Return New cGround(Me)
    End Function
    <ComponentModel.Browsable(False)>
    Public Property LengthLx() As Double
        Get
            Return m_LengthLx
        End Get
        Set(value As Double)
            m_LengthLx = value
        End Set
    End Property
    <ComponentModel.Browsable(False)>
    Public Property LengthLy() As Double
        Get
            Return m_LengthLy
        End Get
        Set(value As Double)
            m_LengthLy = value
        End Set
    End Property
    <ComponentModel.Browsable(False)>
    Public Property Thickness() As Double
        Get
            Return m_Thickness
        End Get
        Set(value As Double)
            m_Thickness = value
        End Set
    End Property
    Public Overrides Function GetGeometicMesh(inDS As ZENLELIX.NAUtil.Gr3D.cDisplaySettings) As ZENLELIX.NAUtil.Gr3D.cGMEntities
        ' This writes to the caller's display settings object, so the ParentType change persists
        ' after the call.
        inDS.MeshPrefs.ParentType = "Ground"

        ' Returns a new entity collection built with 0, rather than any geometry derived from the
        ' slab sizes.
        Return New ZENLELIX.NAUtil.Gr3D.cGMEntities(0)
    End Function

End Class
