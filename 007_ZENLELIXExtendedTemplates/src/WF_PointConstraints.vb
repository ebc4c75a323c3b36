' cSAPRestraint ties a cSAPPoint to six numeric components, Dx, Dy, Dz, Rx, Ry and Rz, plus
' optional group names. The coordinate constructor sets the three D values to 1 and leaves the R
' values at 0. cSAPRestraints is a COM-visible list with Add, Count and zero-based indexing.
Imports System.Runtime.InteropServices

Public Class cSAPRestraint
    Private mPoint As cSAPPoint
    Private mDx As Double
    Private mDy As Double
    Private mDz As Double
    Private mRx As Double
    Private mRy As Double
    Private mRz As Double
    ''' <summary>
    ''' Neither constructor creates this list, so it stays Nothing until the caller assigns one.
    ''' </summary>
    Public Groups As List(Of String)


    ''' <summary>
    ''' Leaves Point as Nothing and all six components at 0.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' New cSAPRestraint(0, 0, 0) gives a point at the origin with Dx=Dy=Dz=1 and Rx=Ry=Rz=0.
    ''' </summary>
    Public Sub New(inX As Double, inY As Double, inZ As Double)
        Point = New cSAPPoint(inX, inY, inZ)
        Dx = 1
        Dy = 1
        Dz = 1


    End Sub

    Public Property Point As cSAPPoint
        Get
            Return mPoint
        End Get
        Set(value As cSAPPoint)
            mPoint = value
        End Set
    End Property

    Public Property Dx As Double
        Get
            Return mDx
        End Get
        Set(value As Double)
            mDx = value
        End Set
    End Property

    Public Property Dy As Double
        Get
            Return mDy
        End Get
        Set(value As Double)
            mDy = value
        End Set
    End Property

    Public Property Dz As Double
        Get
            Return mDz
        End Get
        Set(value As Double)
            mDz = value
        End Set
    End Property

    Public Property Rx As Double
        Get
            Return mRx
        End Get
        Set(value As Double)
            mRx = value
        End Set
    End Property

    Public Property Ry As Double
        Get
            Return mRy
        End Get
        Set(value As Double)
            mRy = value
        End Set
    End Property

    Public Property Rz As Double
        Get
            Return mRz
        End Get
        Set(value As Double)
            mRz = value
        End Set
    End Property

End Class

''' <summary>
''' Add only appends, so Nothing and repeated entries are stored as given. Indexing is zero-based.
''' </summary>
<ComClass()> _
Public Class cSAPRestraints
    Private mList As List(Of cSAPRestraint) = New List(Of cSAPRestraint)

    Public Sub Add(inObj As cSAPRestraint)
        mList.Add(inObj)

    End Sub

    Public Function Count() As Integer
        Return mList.Count()
    End Function

    Default Public ReadOnly Property Item(Index As Integer) As cSAPRestraint
        Get
            Return mList(Index)
        End Get
    End Property

End Class
