''' <summary>
''' Groups three modifier wrappers and the frame release wrapper, each created on first read. The
''' getter builds it from SafeProp over a lambda reading the same property of the inner object, with
''' OAPIVersionNumberGUI as version, and stores it in a private field. Later reads return the stored
''' instance, and nothing in this class clears the fields. Apart from the constructor it has no
''' methods.
''' </summary>
Friend Class wNamedAssign
  Inherits cWrapper(Of cNamedAssign)
  Implements cNamedAssign

  Private m_ModifierArea As wModifierArea
  ReadOnly Property ModifierArea As cModifierArea Implements cNamedAssign.ModifierArea
    Get
      If m_ModifierArea Is Nothing Then
        m_ModifierArea = New wModifierArea(SafeProp(Function(t As cNamedAssign) t.ModifierArea), OAPIVersionNumberGUI)
      End If
      Return m_ModifierArea
    End Get
  End Property

  Private m_ModifierCable As wModifierCable
  ReadOnly Property ModifierCable As cModifierCable Implements cNamedAssign.ModifierCable
    Get
      If m_ModifierCable Is Nothing Then
        m_ModifierCable = New wModifierCable(SafeProp(Function(t As cNamedAssign) t.ModifierCable), OAPIVersionNumberGUI)
      End If
      Return m_ModifierCable
    End Get
  End Property

  Private m_ModifierFrame As wModifierFrame
  ReadOnly Property ModifierFrame As cModifierFrame Implements cNamedAssign.ModifierFrame
    Get
      If m_ModifierFrame Is Nothing Then
        m_ModifierFrame = New wModifierFrame(SafeProp(Function(t As cNamedAssign) t.ModifierFrame), OAPIVersionNumberGUI)
      End If
      Return m_ModifierFrame
    End Get
  End Property

  ''' <summary>
  ''' Same lazy pattern; the wrapper created here forwards release calls to its own inner object.
  ''' </summary>
  Private m_ReleaseFrame As wReleaseFrame
  ReadOnly Property ReleaseFrame As cReleaseFrame Implements cNamedAssign.ReleaseFrame
    Get
      If m_ReleaseFrame Is Nothing Then
        m_ReleaseFrame = New wReleaseFrame(SafeProp(Function(t As cNamedAssign) t.ReleaseFrame), OAPIVersionNumberGUI)
      End If
      Return m_ReleaseFrame
    End Get
  End Property

  Public Sub New(ByVal objInner As Object, ByVal version As Double)
    MyBase.New(objInner, version)
  End Sub
End Class
