''' <summary>
''' Serves as the entry point to the bridge sub-interfaces and has no methods of its own, only five
''' read-only properties. Each property creates its wrapper on first read from the inner object's
''' matching property through SafeProp and caches it in a private field. Later reads return the
''' cached wrapper, so each inner property is read once per instance. Every child receives
''' OAPIVersionNumberGUI as its version rather than the version handed to this constructor.
''' </summary>
Friend Class wBridgeModeler
Inherits cWrapper(Of cBridgeModeler)
Implements cBridgeModeler

    Private m_CrossDiaphragm As wBridgeCrossDiaphragm

    Private ReadOnly Property CrossDiaphragm() As cBridgeCrossDiaphragm Implements cBridgeModeler.CrossDiaphragm
        Get

            If m_CrossDiaphragm Is Nothing Then m_CrossDiaphragm = New wBridgeCrossDiaphragm(SafeProp(Function(t As cBridgeModeler) t.CrossDiaphragm), OAPIVersionNumberGUI)
            Return m_CrossDiaphragm
        End Get
    End Property

    ''' <summary>
    ''' SuperSection is backed by wBridgeSection, so section calls made through it pass through that
    ''' wrapper's forwarding methods.
    ''' </summary>
    Private m_SuperSection As wBridgeSection

    Private ReadOnly Property SuperSection() As cBridgeSection Implements cBridgeModeler.SuperSection
        Get

            ' If constructing the wrapper throws, m_SuperSection stays Nothing, and the next read
            ' repeats the SafeProp fetch.
            If m_SuperSection Is Nothing Then m_SuperSection = New wBridgeSection(SafeProp(Function(t As cBridgeModeler) t.SuperSection), OAPIVersionNumberGUI)
            Return m_SuperSection
        End Get
    End Property

    Private m_LayoutLine As wBridgeLayoutLine

    Private ReadOnly Property LayoutLine() As cBridgeLayoutLine Implements cBridgeModeler.LayoutLine
        Get

            If m_LayoutLine Is Nothing Then m_LayoutLine = New wBridgeLayoutLine(SafeProp(Function(t As cBridgeModeler) t.LayoutLine), OAPIVersionNumberGUI)
            Return m_LayoutLine
        End Get
    End Property

    Private m_BridgeObj As wBridge

    Private ReadOnly Property BridgeObj() As cBridge Implements cBridgeModeler.BridgeObj
        Get

            If m_BridgeObj Is Nothing Then m_BridgeObj = New wBridge(SafeProp(Function(t As cBridgeModeler) t.BridgeObj), OAPIVersionNumberGUI)
            Return m_BridgeObj
        End Get
    End Property

    Private m_ConcretePour As wBridgeConcretePour

    Private ReadOnly Property ConcretePour() As cBridgeConcretePour Implements cBridgeModeler.ConcretePour
        Get

            If m_ConcretePour Is Nothing Then m_ConcretePour = New wBridgeConcretePour(SafeProp(Function(t As cBridgeModeler) t.ConcretePour), OAPIVersionNumberGUI)
            Return m_ConcretePour
        End Get
    End Property

    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
