''' <summary>
''' Forwards the cross-diaphragm add, delete, type and name-list calls to ObjInner, and exposes
''' three child wrappers, Beam, Brace and Solid, built once in the constructor. When built from an
''' inner object, each child wraps the matching inner property; when built from a channel name, each
''' child gets that same name.
''' </summary>
Friend Class wBridgeCrossDiaphragm
    Inherits cWrapper(Of LorbeTor.cBridgeCrossDiaphragm)
    Implements LorbeTor.cBridgeCrossDiaphragm
    ''' <summary>
    ''' ParentDiaphragm is Optional yet ByRef, so a variable passed here sees any value the inner
    ''' call writes; if the argument is omitted, it defaults to an empty string.
    ''' </summary>
    Function Add(ByVal Name As String, ByVal DType As Integer, Optional ByRef ParentDiaphragm As String = "") As Integer Implements LorbeTor.cBridgeCrossDiaphragm.Add
        Add = ObjInner.Add(Name, DType, ParentDiaphragm)
    End Function
    Private m_Beam As wBCD_Beam
    ReadOnly Property Beam() As cBCD_Beam Implements LorbeTor.cBridgeCrossDiaphragm.Beam
        Get
            Beam = m_Beam
        End Get
    End Property
    Private m_Brace As wBCD_Brace
    ReadOnly Property Brace() As cBCD_Brace Implements LorbeTor.cBridgeCrossDiaphragm.Brace
        Get
            Brace = m_Brace
        End Get
    End Property
    Function Delete(ByVal Name As String) As Integer Implements LorbeTor.cBridgeCrossDiaphragm.Delete
        Delete = ObjInner.Delete(Name)
    End Function
    Function GetCrossDiaphragmType(ByVal Name As String, ByRef DType As Integer) As Integer Implements LorbeTor.cBridgeCrossDiaphragm.GetCrossDiaphragmType
        GetCrossDiaphragmType = ObjInner.GetCrossDiaphragmType(Name, DType)
    End Function
    ''' <summary>
    ''' DType defaults to 0 and is passed on as it is; the inner call decides what 0 selects.
    ''' </summary>
    Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String, Optional DType As Integer = 0) As Integer Implements LorbeTor.cBridgeCrossDiaphragm.GetNameList
        GetNameList = ObjInner.GetNameList(NumberNames, MyName, DType)
    End Function
    Private m_Solid As wBCD_Solid
    ReadOnly Property Solid() As cBCD_Solid Implements LorbeTor.cBridgeCrossDiaphragm.Solid
        Get
            Solid = m_Solid
        End Get
    End Property
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
        m_Beam = New wBCD_Beam(ObjInner.Beam)
        m_Brace = New wBCD_Brace(ObjInner.Brace)
        m_Solid = New wBCD_Solid(ObjInner.Solid)
    End Sub
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
        m_Beam = New wBCD_Beam(channelName)
        m_Brace = New wBCD_Brace(channelName)
        m_Solid = New wBCD_Solid(channelName)
    End Sub
End Class
