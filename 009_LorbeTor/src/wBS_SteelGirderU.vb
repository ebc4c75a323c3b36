''' <summary>
''' Mirrors the I-girder wrapper for cBS_SteelGirderU: each of its four calls forwards the arguments
''' unchanged to ObjInner and hands back the inner integer result.
''' </summary>
Friend Class wBS_SteelGirderU
    Inherits cWrapper(Of LorbeTor.cBS_SteelGirderU)
    Implements LorbeTor.cBS_SteelGirderU
    Function GetGirder(ByVal Name As String, ByVal Index As Integer, ByVal IType As Integer, ByVal Item As Integer, ByRef Value As Object) As Integer Implements LorbeTor.cBS_SteelGirderU.GetGirder
        GetGirder = ObjInner.GetGirder(Name, Index, IType, Item, Value)
    End Function
    ''' <summary>
    ''' GetSection takes no Index argument, unlike GetGirder; its Value is ByRef, so the inner
    ''' call's output comes back through it.
    ''' </summary>
    Function GetSection(ByVal Name As String, ByVal IType As Integer, ByVal Item As Integer, ByRef Value As Object) As Integer Implements LorbeTor.cBS_SteelGirderU.GetSection
        GetSection = ObjInner.GetSection(Name, IType, Item, Value)
    End Function
    Function SetGirder(ByVal Name As String, ByVal Index As Integer, ByVal IType As Integer, ByVal Item As Integer, ByVal Value As Object) As Integer Implements LorbeTor.cBS_SteelGirderU.SetGirder
        SetGirder = ObjInner.SetGirder(Name, Index, IType, Item, Value)
    End Function
    Function SetSection(ByVal Name As String, ByVal IType As Integer, ByVal Item As Integer, ByVal Value As Object) As Integer Implements LorbeTor.cBS_SteelGirderU.SetSection
        SetSection = ObjInner.SetSection(Name, IType, Item, Value)
    End Function
    ''' <summary>
    ''' wBridgeSection builds this from ObjInner.SteelGirderU when it was itself built from an inner
    ''' object, so both wrappers stay paired with the same parent.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub
End Class
