''' <summary>
''' Groups four bridge wrappers, CrossDiaphragm, SuperSection, LayoutLine and BridgeObj, behind
''' read-only properties and forwards no calls itself. The constructor builds all four once, either
''' from the inner object's matching properties or from the shared channel name, and each property
''' returns that cached instance.
''' </summary>
Friend Class wBridgeModeler
    Inherits cWrapper(Of LorbeTor.cBridgeModeler)
    Implements LorbeTor.cBridgeModeler
    Private m_CrossDiaphragm As wBridgeCrossDiaphragm
    ReadOnly Property CrossDiaphragm() As LorbeTor.cBridgeCrossDiaphragm Implements LorbeTor.cBridgeModeler.CrossDiaphragm
        Get
            CrossDiaphragm = m_CrossDiaphragm
        End Get
    End Property
    Private m_SuperSection As wBridgeSection
    ReadOnly Property SuperSection() As LorbeTor.cBridgeSection Implements LorbeTor.cBridgeModeler.SuperSection
        Get
            SuperSection = m_SuperSection
        End Get
    End Property
    Private m_LayoutLine As wBridgeLayoutLine
    ReadOnly Property LayoutLine() As LorbeTor.cBridgeLayoutLine Implements LorbeTor.cBridgeModeler.LayoutLine
        Get
            LayoutLine = m_LayoutLine
        End Get
    End Property
    Private m_BridgeObj As wBridge
    ReadOnly Property BridgeObj() As LorbeTor.cBridge Implements LorbeTor.cBridgeModeler.BridgeObj
        Get
            BridgeObj = m_BridgeObj
        End Get
    End Property
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
        m_CrossDiaphragm = New wBridgeCrossDiaphragm(ObjInner.CrossDiaphragm)
        ' The inner property is named SuperSection but its wrapper is wBridgeSection, so
        ' section-level calls such as SteelGirderI go through that class.
        m_SuperSection = New wBridgeSection(ObjInner.SuperSection)
        m_LayoutLine = New wBridgeLayoutLine(ObjInner.LayoutLine)
        m_BridgeObj = New wBridge(ObjInner.BridgeObj)
    End Sub
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
        ' The channel name is handed down unchanged, so every wrapper built under this modeler
        ' uses the same channel.
        m_CrossDiaphragm = New wBridgeCrossDiaphragm(channelName)
        m_SuperSection = New wBridgeSection(channelName)
        m_LayoutLine = New wBridgeLayoutLine(channelName)
        m_BridgeObj = New wBridge(channelName)
    End Sub
End Class
