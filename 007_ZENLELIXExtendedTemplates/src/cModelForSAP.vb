' Wraps a set of SAP object collections (frames, cables, shells, grids, restraints, solids,
' groups) as a model on top of cObjectsModel. The public constructor runs Initialize, which
' creates empty frame, cable, shell and solid collections; grids, restraints and groups are only
' filled in through their setters or by the copy constructor. Clone goes through the copy
' constructor. ComputeBounds reads only the frames.
Imports ZENLELIX.NAUtil.Common
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Gr3D
Imports ZENLELIX.SAP


Public Class cModelForSAP
    Inherits cObjectsModel
    Private mFrames As cSAPFrames
    Private mCables As cSAPCables
    Private mShells As cSAPShells
    Private mGrids As cSAPGrids
    Private mRestraints As cSAPRestraints
    Private mSolids As cSAPSolids
    Private mGroups As List(Of cSAPGroup)
    ''' <summary>
    ''' Same as New(True), so the four collections always exist after this.
    ''' </summary>
    Sub New()
        Me.New(True)
    End Sub
    Sub New(ByVal DoInitialize As Boolean)
        ' MyBase.New() leaves the base uninitialised, so Initialize must run before the
        ' collections are used.
        MyBase.New()
        If DoInitialize Then
            Initialize()
        End If
    End Sub
    Public Sub New(ByVal value As cModelForSAP)
        MyBase.New()
        ' Calls only the base Initialize so that no collections are built here only to be replaced
        ' by the assignments below.
        MyBase.Initialize()
        ' The source's fields are assigned directly, without creating new collections.
        mFrames = value.mFrames
        mCables = value.mCables
        mShells = value.mShells
        mGrids = value.mGrids
        mRestraints = value.mRestraints
        mSolids = value.mSolids
        mGroups = value.mGroups
    End Sub
    ''' <summary>
    ''' Base state is set up first, then the four collections are created.
    ''' </summary>
    Public Overloads Sub Initialize()
        MyBase.Initialize()
        mFrames = New cSAPFrames()
        mCables = New cSAPCables()
        mShells = New cSAPShells()
        mSolids = New cSAPSolids()
    End Sub
    Public Overrides Function Clone() As cModelBase
        Return New cModelForSAP(Me)
    End Function
    Public Property Frames() As cSAPFrames
        Get
            Frames = mFrames
        End Get
        Set(ByVal value As cSAPFrames)
            mFrames = value
        End Set
    End Property
    Public Property Cables() As cSAPCables
        Get
            Cables = mCables
        End Get
        Set(ByVal value As cSAPCables)
            mCables = value
        End Set
    End Property
    Public Property Shells() As cSAPShells
        Get
            Shells = mShells
        End Get
        Set(ByVal value As cSAPShells)
            mShells = value
        End Set
    End Property
    Public Property Restraints() As cSAPRestraints
        Get
            Restraints = mRestraints
        End Get
        Set(ByVal value As cSAPRestraints)
            mRestraints = value
        End Set
    End Property
    Public Property Grids() As cSAPGrids
        Get
            Grids = mGrids
        End Get
        Set(ByVal value As cSAPGrids)
            mGrids = value
        End Set
    End Property
    Public Property Solids() As cSAPSolids
        Get
            Solids = mSolids
        End Get
        Set(ByVal value As cSAPSolids)
            mSolids = value
        End Set
    End Property
    ''' <summary>
    ''' Starts from a default sBounds3D and lets each frame widen it in place through UpdateBounds.
    ''' With no frames the default comes back unchanged, and the base-class fallback box is not
    ''' applied. mFrames must be set, as it is after Initialize.
    ''' </summary>
    Public Overrides Function ComputeBounds() As sBounds3D
        Dim aRes As New sBounds3D
        For aU As Integer = 0 To mFrames.Count - 1
            mFrames(aU).UpdateBounds(aRes)
        Next aU
        Return aRes
    End Function
End Class
