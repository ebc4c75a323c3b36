Friend Class wOAPI
    Inherits cWrapper(Of cOAPI)
    Implements cOAPI

    ''' <summary>
    ''' Built once in the constructor, so SapModel always returns the same wrapper.
    ''' </summary>
    Private m_SapModel As wSapModel

    Private Function cOAPI_ApplicationExit(FileSave As Boolean) As Integer Implements cOAPI.ApplicationExit
        Return ObjInner.ApplicationExit(FileSave)
    End Function
    Private ReadOnly Property cOAPI_SapModel() As cSapModel Implements cOAPI.SapModel
        Get
            Return m_SapModel
        End Get
    End Property
    Private Function cOAPI_GetOAPIVersionNumber() As Double Implements cOAPI.GetOAPIVersionNumber
        Return ObjInner.GetOAPIVersionNumber()
    End Function
    Private Function cOAPI_Hide() As Integer Implements cOAPI.Hide
        Return ObjInner.Hide()
    End Function
    Private Function cOAPI_Unhide() As Integer Implements cOAPI.Unhide
        Return ObjInner.Unhide()
    End Function
    Private Function cOAPI_Visible() As Boolean Implements cOAPI.Visible
        Return ObjInner.Visible()
    End Function
    Private Function cOAPI_SetAsActiveObject() As Integer Implements cOAPI.SetAsActiveObject
        Return ObjInner.SetAsActiveObject()
    End Function
    Private Function cOAPI_UnsetAsActiveObject() As Integer Implements cOAPI.UnsetAsActiveObject
        Return ObjInner.UnsetAsActiveObject()
    End Function
    Private Function cOAPI_ApplicationStart(Optional Units As eUnits = eUnits.kip_in_F, Optional visible As Boolean = True, Optional FileName As String = "") As Integer Implements cOAPI.ApplicationStart
        Return ObjInner.ApplicationStart(Units, visible, FileName)
    End Function

    Public Sub New(objInner As Object)
        MyBase.New(objInner)
        ' Registered before m_SapModel is built, so assembly loads from then on can be
        ' answered by the handler. Any earlier registration is removed first, so only one
        ' handler stays registered for the domain.
        RemoveHandler System.AppDomain.CurrentDomain.AssemblyResolve, AddressOf MyResolveEventHandler
        AddHandler System.AppDomain.CurrentDomain.AssemblyResolve, AddressOf MyResolveEventHandler
        m_SapModel = New wSapModel(ObjInner.SapModel)
    End Sub

    Public Sub New(channelName As String)
        MyBase.New(channelName)
        RemoveHandler System.AppDomain.CurrentDomain.AssemblyResolve, AddressOf MyResolveEventHandler
        AddHandler System.AppDomain.CurrentDomain.AssemblyResolve, AddressOf MyResolveEventHandler
        ' The same channel name is handed to the model wrapper, so both use one channel.
        m_SapModel = New wSapModel(channelName)
    End Sub

    Private Shared Function MyResolveEventHandler(sender As Object, args As System.ResolveEventArgs) As System.Reflection.Assembly
        Dim MyAssembly As System.Reflection.Assembly = Nothing
        Dim myExecutingAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        ' Only the simple name, the text before the first comma, is compared. A request for
        ' any version of this library's name therefore loads this file. A name with no comma
        ' is compared whole.
        If myExecutingAssembly.FullName.Split(","c)(0) = args.Name.Split(","c)(0) Then
            MyAssembly = System.Reflection.Assembly.LoadFrom(myExecutingAssembly.Location)
        End If
        ' Nothing means this handler does not resolve the request.
        Return MyAssembly
    End Function

End Class
