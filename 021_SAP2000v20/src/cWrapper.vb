Option Strict Off
Option Explicit On

''' <summary>
''' Base class of the pass-through wrappers. T is the program's interface that each call is passed on
''' to. The program's object is given either directly, or as the name of the channel on which the
''' program publishes its objects, each under the full name of its interface (the same address form
''' that Helper uses for cOAPI).
''' </summary>
Public Class cWrapper(Of T As Class)
    Private m_objInner As T

    Protected Sub New(ByVal objInner As Object)
        m_objInner = TryCast(objInner, T)
    End Sub

    Protected Sub New(ByVal channelName As String)
        Dim url As String = "ipc://" & channelName & "/" & GetType(T).FullName
        m_objInner = TryCast(System.Activator.GetObject(GetType(System.MarshalByRefObject), url), T)
    End Sub

    Protected ReadOnly Property ObjInner() As T
        Get
            Return m_objInner
        End Get
    End Property
End Class
