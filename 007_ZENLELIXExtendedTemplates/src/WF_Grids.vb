' cSAPGrid pairs a distance with an axis direction. cSAPGrids is a COM-visible list of them,
' offering Add, Count and zero-based indexed access.
Imports System.Runtime.InteropServices

Public Class cSAPGrid

    Private mDist As Double
    Private mDirection As NAUtil.Gr3D.eAxisDirections

    Public Sub New()

    End Sub

    Public Sub New(inDist As Double, inDir As NAUtil.Gr3D.eAxisDirections)
        Dist = inDist ''-9999 - UNDEFINED
        Direction = inDir 'IE "X" , "Y"," Z"
    End Sub

    Public Property Dist As Double
        Get
            Return mDist
        End Get
        Set(value As Double)
            mDist = value
        End Set
    End Property

    Public Property Direction As NAUtil.Gr3D.eAxisDirections
        Get
            Return mDirection
        End Get
        Set(value As NAUtil.Gr3D.eAxisDirections)
            mDirection = value
        End Set
    End Property

    ''' <summary>
    ''' Maps the axis enum to its display label. A value not listed in the Select falls through, and
    ''' the function returns Nothing.
    ''' </summary>
    Public Function GetDirection() As String
        Select Case Direction
            Case NAUtil.Gr3D.eAxisDirections.Dir_Undefinded
                Return "Undefined"
            Case NAUtil.Gr3D.eAxisDirections.Dir_X
                Return "X"
            Case NAUtil.Gr3D.eAxisDirections.Dir_Y
                Return "Y"
            Case NAUtil.Gr3D.eAxisDirections.Dir_Z
                Return "Z"
        End Select
    End Function

End Class

''' <summary>
''' ComClass exposes the list to COM clients. The default Item property lets callers write grids(0).
''' An index outside 0 to Count-1 throws the List's ArgumentOutOfRangeException.
''' </summary>
<ComClass()>
Public Class cSAPGrids
    Private mList As List(Of cSAPGrid) = New List(Of cSAPGrid)


    Public Sub Add(inObj As cSAPGrid)
        mList.Add(inObj)

    End Sub

    Public Function Count() As Integer
        Return mList.Count()
    End Function

    Default Public ReadOnly Property Item(Index As Integer) As cSAPGrid
        Get
            Return mList(Index)
        End Get
    End Property

End Class
