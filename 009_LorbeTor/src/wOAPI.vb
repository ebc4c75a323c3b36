Imports System.Reflection

''' <summary>
''' Top-level wrapper. Both constructors register an assembly resolve handler and build the SapModel
''' child once.
''' </summary>
Friend Class wOAPI
    Inherits cWrapper(Of LorbeTor.cOAPI)
    Implements LorbeTor.cOAPI

    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
        ' The handler is registered before wSapModel is built, so a failed bind during that
        ' construction already reaches it. The handler is shared, so only one stays registered.
        RemoveHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf MyResolveEventHandler
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf MyResolveEventHandler
        Me.m_SapModel = New wSapModel(ObjInner.SapModel)
    End Sub

    Private Shared Function MyResolveEventHandler(ByVal sender As Object, ByVal args As ResolveEventArgs) As Assembly
        'This handler is called only when the common language runtime tries to bind to the assembly and fails .
        Dim resolvedAssem As Assembly = Nothing
        Dim myAssem As Assembly = Assembly.GetExecutingAssembly()

        ' Matches on the simple name, the text before the first comma, so a request for any
        ' version of this assembly gets the loaded file. A name without a comma is taken whole.
        If myAssem.FullName.Substring(0, myAssem.FullName.IndexOf(",")) = args.Name.Split(","c)(0) Then
            resolvedAssem = Assembly.LoadFrom(myAssem.Location)
        End If
        Return resolvedAssem
    End Function

    Function ApplicationExit(ByVal FileSave As Boolean) As Integer Implements LorbeTor.cOAPI.ApplicationExit
        ApplicationExit = ObjInner.ApplicationExit(FileSave)
    End Function
    Private m_SapModel As wSapModel
    ReadOnly Property SapModel() As LorbeTor.cSapModel Implements LorbeTor.cOAPI.SapModel
        Get
            SapModel = m_SapModel
        End Get
    End Property
    Function GetOAPIVersionNumber() As Double Implements LorbeTor.cOAPI.GetOAPIVersionNumber
        GetOAPIVersionNumber = ObjInner.GetOAPIVersionNumber()
    End Function
    Function Hide() As Integer Implements LorbeTor.cOAPI.Hide
        Hide = ObjInner.Hide()
    End Function
    Function Unhide() As Integer Implements LorbeTor.cOAPI.Unhide
        Unhide = ObjInner.Unhide()
    End Function
    Function Visible() As Boolean Implements LorbeTor.cOAPI.Visible
        Visible = ObjInner.Visible()
    End Function
    Function SetAsActiveObject() As Integer Implements LorbeTor.cOAPI.SetAsActiveObject
        SetAsActiveObject = ObjInner.SetAsActiveObject()
    End Function
    Function UnsetAsActiveObject() As Integer Implements LorbeTor.cOAPI.UnsetAsActiveObject
        UnsetAsActiveObject = ObjInner.UnsetAsActiveObject()
    End Function
    ''' <summary>
    ''' Defaults are kip_in_F units, a visible window and an empty FileName.
    ''' </summary>
    Function ApplicationStart(Optional ByVal Units As eUnits = eUnits.kip_in_F, Optional ByVal visible As Boolean = True, Optional ByVal FileName As String = "") As Integer Implements LorbeTor.cOAPI.ApplicationStart
        ApplicationStart = ObjInner.ApplicationStart(Units, visible, FileName)
    End Function
    ''' <summary>
    ''' The channel-mode constructor also registers the resolve handler before building wSapModel,
    ''' on the same channel.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
        RemoveHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf MyResolveEventHandler
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf MyResolveEventHandler
        Me.m_SapModel = New wSapModel(channelName)
    End Sub
End Class
