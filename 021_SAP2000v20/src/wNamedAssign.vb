' Groups four named-assignment wrappers, for area, cable and frame modifiers and for frame
' releases, under one cNamedAssign object. Each child is created once in a constructor and
' returned by a read-only property, so repeated reads give the same instance. The two constructors
' match those of the children: either each child wraps the matching sub-object of the wrapped
' object, or each child reuses this wrapper's channel name.
Option Strict Off
Option Explicit On

Friend Class wNamedAssign
    Inherits cWrapper(Of cNamedAssign)
    Implements cNamedAssign

    Public Sub New(objInner As Object)
        MyBase.New(objInner)
        ' As in the load-pattern wrapper, objInner shadows the base ObjInner through
        ' case-insensitive naming, so each child is built from a late-bound property read on the
        ' argument.
        m_ModifierArea = New wModifierArea(ObjInner.ModifierArea)
        m_ModifierCable = New wModifierCable(ObjInner.ModifierCable)
        m_ModifierFrame = New wModifierFrame(ObjInner.ModifierFrame)
        m_ReleaseFrame = New wReleaseFrame(ObjInner.ReleaseFrame)
    End Sub

    Public Sub New(channelName As String)
        MyBase.New(channelName)
        ' Each child is bound to the shared channel name, not to a sub-object.
        m_ModifierArea = New wModifierArea(channelName)
        m_ModifierCable = New wModifierCable(channelName)
        m_ModifierFrame = New wModifierFrame(channelName)
        m_ReleaseFrame = New wReleaseFrame(channelName)
    End Sub

    Private m_ModifierArea As wModifierArea
    Private ReadOnly Property ModifierArea() As cModifierArea Implements cNamedAssign.ModifierArea
        Get
            Return m_ModifierArea
        End Get
    End Property

    Private m_ModifierCable As wModifierCable
    Private ReadOnly Property ModifierCable() As cModifierCable Implements cNamedAssign.ModifierCable
        Get
            Return m_ModifierCable
        End Get
    End Property

    Private m_ModifierFrame As wModifierFrame
    Private ReadOnly Property ModifierFrame() As cModifierFrame Implements cNamedAssign.ModifierFrame
        Get
            Return m_ModifierFrame
        End Get
    End Property

    Private m_ReleaseFrame As wReleaseFrame
    Private ReadOnly Property ReleaseFrame() As cReleaseFrame Implements cNamedAssign.ReleaseFrame
        Get
            Return m_ReleaseFrame
        End Get
    End Property


End Class
