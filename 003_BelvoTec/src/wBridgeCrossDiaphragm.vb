''' <summary>
''' Wraps the cross-diaphragm interface. Add, Delete, GetCrossDiaphragmType and GetNameList forward
''' to the inner object and return its status code unchanged. The Beam, Brace and Solid properties
''' each build a child wrapper on first read from the inner object's matching property via SafeProp,
''' then reuse it on later reads. Child wrappers get OAPIVersionNumberGUI as their version.
''' </summary>
Friend Class wBridgeCrossDiaphragm
Inherits cWrapper(Of cBridgeCrossDiaphragm)
Implements cBridgeCrossDiaphragm


    ''' <summary>
    ''' ParentDiaphragm is Optional ByRef. When the caller omits it, a default temporary is passed
    ''' in its place, so anything the inner call writes to it is not seen.
    ''' </summary>
    Private Function Add(ByVal Name As String, ByVal DType As Integer, Optional ByRef ParentDiaphragm As String = "") As Integer Implements cBridgeCrossDiaphragm.Add
        Return ObjInner.Add(Name, DType, ParentDiaphragm)
    End Function

    Private m_Beam As wBCD_Beam

    Private ReadOnly Property Beam() As cBCD_Beam Implements cBridgeCrossDiaphragm.Beam
        Get

            ' The inner Beam property is read only on this first access. Later reads return the
            ' cached wBCD_Beam without touching the inner object.
            If m_Beam Is Nothing Then m_Beam = New wBCD_Beam(SafeProp(Function(t As cBridgeCrossDiaphragm) t.Beam), OAPIVersionNumberGUI)
            Return m_Beam
        End Get
    End Property

    Private m_Brace As wBCD_Brace

    Private ReadOnly Property Brace() As cBCD_Brace Implements cBridgeCrossDiaphragm.Brace
        Get

            If m_Brace Is Nothing Then m_Brace = New wBCD_Brace(SafeProp(Function(t As cBridgeCrossDiaphragm) t.Brace), OAPIVersionNumberGUI)
            Return m_Brace
        End Get
    End Property

    Private Function Delete(ByVal Name As String) As Integer Implements cBridgeCrossDiaphragm.Delete
        Return ObjInner.Delete(Name)
    End Function

    Private Function GetCrossDiaphragmType(ByVal Name As String, ByRef DType As Integer) As Integer Implements cBridgeCrossDiaphragm.GetCrossDiaphragmType
        Return ObjInner.GetCrossDiaphragmType(Name, DType)
    End Function

    ''' <summary>
    ''' When DType is omitted, 0 is forwarded; the wrapper applies no filtering of its own.
    ''' </summary>
    Private Function GetNameList(ByRef NumberNames As Integer, ByRef MyName As String(), Optional ByVal DType As Integer = 0) As Integer Implements cBridgeCrossDiaphragm.GetNameList
        Return ObjInner.GetNameList(NumberNames, MyName, DType)
    End Function

    Private m_Solid As wBCD_Solid

    Private ReadOnly Property Solid() As cBCD_Solid Implements cBridgeCrossDiaphragm.Solid
        Get

            If m_Solid Is Nothing Then m_Solid = New wBCD_Solid(SafeProp(Function(t As cBridgeCrossDiaphragm) t.Solid), OAPIVersionNumberGUI)
            Return m_Solid
        End Get
    End Property

    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
