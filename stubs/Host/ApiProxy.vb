' Stand-in for the main analysis program's API objects (the objects that the API libraries'
' w* wrappers pass each call on to). A transparent proxy over the API interface: a property that
' returns another API interface hands out a child proxy (one part of the model); every other call
' is dispatched BY NAME to a handler method of the Partial class Handlers:
'     <path>_<member>(args As Object()) As Object
' where <path> is "SapModel" for the model root, "OAPI" for the application object ("CallBack" for a
' callback the program hands a client), the property
' name for a part of the model (e.g. "FrameObj"), and parent_child below that
' (e.g. "Results_Setup"). The handler reads the call's arguments from args, writes ByRef results
' back into args, and returns the function's value. A member without a handler throws
' NotImplementedException naming the handler that is missing.

Imports System.Reflection
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies

Public Class ApiProxy
    Inherits RealProxy

    Private ReadOnly m_Handlers As Handlers
    Private ReadOnly m_Path As String
    Private ReadOnly m_Children As New Dictionary(Of String, Object)

    Public Sub New(ByVal handlers As Handlers, ByVal interfaceType As Type, ByVal path As String)
        MyBase.New(interfaceType)
        m_Handlers = handlers
        m_Path = path
    End Sub

    Public ReadOnly Property Path As String
        Get
            Return m_Path
        End Get
    End Property

    Public Overrides Function Invoke(ByVal msg As IMessage) As IMessage
        Dim mc = DirectCast(msg, IMethodCallMessage)
        Dim method = DirectCast(mc.MethodBase, MethodInfo)
        Dim args As Object() = mc.Args
        Try
            Select Case method.Name
                Case "GetType" : Return New ReturnMessage(GetProxiedType(), Nothing, 0, mc.LogicalCallContext, mc)
                Case "ToString" : Return New ReturnMessage(GetProxiedType().FullName & " (" & m_Path & ")", Nothing, 0, mc.LogicalCallContext, mc)
                Case "GetHashCode" : Return New ReturnMessage(Me.GetHashCode(), Nothing, 0, mc.LogicalCallContext, mc)
                Case "Equals" : Return New ReturnMessage(Object.ReferenceEquals(GetTransparentProxy(), args(0)), Nothing, 0, mc.LogicalCallContext, mc)
            End Select
            Dim member = If(method.Name.StartsWith("get_"), method.Name.Substring(4), method.Name)
            If args.Length = 0 AndAlso method.ReturnType.IsInterface Then
                If Not m_Children.ContainsKey(member) Then
                    Dim childPath = If(m_Path = "SapModel" OrElse m_Path = "OAPI", member, m_Path & "_" & member)
                    If (m_Path = "OAPI" OrElse m_Path = "CallBack") AndAlso member = "SapModel" Then childPath = "SapModel"
                    m_Children(member) = New ApiProxy(m_Handlers, method.ReturnType, childPath).GetTransparentProxy()
                End If
                Return New ReturnMessage(m_Children(member), Nothing, 0, mc.LogicalCallContext, mc)
            End If
            Dim handlerName = m_Path & "_" & member
            Dim handler = GetType(Handlers).GetMethod(handlerName, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
            If handler Is Nothing Then
                Throw New NotImplementedException("The host stand-in has no handler " & handlerName & " for " & method.DeclaringType.Name & "." & member)
            End If
            Dim ret = handler.Invoke(m_Handlers, New Object() {args})
            Return New ReturnMessage(ConvertTo(ret, method.ReturnType), args, args.Length, mc.LogicalCallContext, mc)
        Catch ex As TargetInvocationException
            Return New ReturnMessage(ex.InnerException, mc)
        Catch ex As Exception
            Return New ReturnMessage(ex, mc)
        End Try
    End Function

    Private Shared Function ConvertTo(ByVal value As Object, ByVal t As Type) As Object
        If t Is GetType(Void) OrElse value Is Nothing Then Return value
        If t.IsInstanceOfType(value) Then Return value
        If t.IsEnum AndAlso TypeOf value Is String Then Return [Enum].Parse(t, CStr(value), True)
        If t.IsEnum Then Return [Enum].ToObject(t, value)
        Return Convert.ChangeType(value, t, Globalization.CultureInfo.InvariantCulture)
    End Function
End Class
