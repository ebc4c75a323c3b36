' Base model that hands SAP objects out through overridable getters. Each getter here returns an
' empty collection, and InitializeDefaultTemplate returns True without doing anything. The
' protected fields hold mouse-click and drawn-point state for derived classes and are not read in
' this class. ComputeBounds gives a fixed 100-unit box whenever the bounds are out of range.
Imports ZENLELIX.NAUtil.Common
Imports ZENLELIX.SAP
Public Class cObjectsModel
    Inherits ZENLELIX.NAUtil.Common.cBaseObject
    Protected myMouseClickCount As Integer = 0
    ''' <summary>
    ''' Starts as a one-element array (upper bound 0), not an empty one.
    ''' </summary>
    Protected myDrawnPoints() As sDrawingPoint = New sDrawingPoint(0) {}
    Protected myCurrentMouseX As Double = 0
    Protected myCurrentMouseY As Double = 0
    Sub New()
        MyBase.New()
    End Sub
    Sub New(ByVal DoInitialize As Boolean)
        ' Passes False so that the base does not initialise itself, and then initialises only when
        ' DoInitialize is True.
        MyBase.New(False)
        If DoInitialize Then
            MyBase.Initialize()
        End If
    End Sub
    Public Overridable Function InitializeDefaultTemplate(ByVal inType As BridgeTemplateTypes,
                      ByVal inCablePattern As StayCablePatternTypes,
                      ByVal inEndPlanes As StayCablePlanes,
                      ByVal inMidPlanes As StayCablePlanes) As Boolean
        Return True
    End Function
    Public Overridable Function ComputeBounds() As ZENLELIX.NAUtil.Gr3D.sBounds3D
        Dim aResult As New ZENLELIX.NAUtil.Gr3D.sBounds3D
        ' A diagonal above half of Single.MaxValue, or below 200, gives the 0–100 box. That box's
        ' own diagonal is about 173.2, which is still under 200.
        If aResult.DiagonalLength > Single.MaxValue / 2 Then
            aResult = New ZENLELIX.NAUtil.Gr3D.sBounds3D(0, 0, 0, 100, 100, 100)
        ElseIf aResult.DiagonalLength < 200 Then
            aResult = New ZENLELIX.NAUtil.Gr3D.sBounds3D(0, 0, 0, 100, 100, 100)
        End If
        Return aResult
    End Function
    Public Overridable Function GetPointObjectsForSAP(ByVal inOpts As sSAPMeshOptions) As cSAPPoints
        Return New SAP.cSAPPoints()
    End Function
    Public Overridable Function GetFrameObjectsForSAP(ByVal inOpts As sSAPMeshOptions) As cSAPFrames
        Return New SAP.cSAPFrames()
    End Function
    Public Overridable Function GetCableObjectsForSAP(ByVal inOpts As sSAPMeshOptions) As cSAPCables
        Return New SAP.cSAPCables()
    End Function
    Public Overridable Function GetShellObjectsForSAP(ByVal inOpts As sSAPMeshOptions) As cSAPShells
        Return New SAP.cSAPShells()
    End Function
    Public Overridable Function GetSolidObjectsForSAP(ByVal inOpts As sSAPMeshOptions) As List(Of cSAPSolid)
        Return New List(Of cSAPSolid)     'empty default
    End Function
    Public Overridable Function GetRestraintsForSAP(ByVal inOpts As sSAPMeshOptions) As cSAPRestraints
        Return New cSAPRestraints
    End Function
    Public Overridable Function GetGridsForSAP(ByVal inOpts As sSAPMeshOptions) As cSAPGrids
        Return New cSAPGrids
    End Function
    <ComponentModel.Browsable(False)>
    Public Overridable Property SubPropertyObjects() As List(Of cSubProperyObject)
        Get
            ' Returns Nothing and discards any value that is set. Browsable(False) keeps the
            ' property out of property grids.
            Return Nothing
        End Get
        Set(ByVal value As List(Of cSubProperyObject))
        End Set
    End Property
End Class
