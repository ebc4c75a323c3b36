' Stand-in for the main analysis program (not in this repository): it loads a model file and serves
' the program's API objects for any of the API libraries' interfaces (SAP2000v20, BelvoTec,
' LorbeTor), through ApiProxy, with the handlers of the Partial class Handlers.

Public Class HostApp
    Private ReadOnly m_Model As HostModel
    Private ReadOnly m_Handlers As Handlers

    Private Sub New(ByVal model As HostModel)
        m_Model = model
        m_Handlers = New Handlers(Me)
    End Sub

    ''' <summary>Starts the stand-in on a model file.</summary>
    Public Shared Function Start(ByVal modelFile As String) As HostApp
        Return New HostApp(HostModel.Load(modelFile))
    End Function

    Public ReadOnly Property Model As HostModel
        Get
            Return m_Model
        End Get
    End Property

    ''' <summary>
    ''' The program's application object (cOAPI of the library asked for): its SapModel is the model.
    ''' </summary>
    Public Function ApplicationObject(ByVal oapiInterface As Type) As Object
        Return New ApiProxy(m_Handlers, oapiInterface, "OAPI").GetTransparentProxy()
    End Function

    ''' <summary>
    ''' The program's model object (cSapModel of the library asked for), as the wrappers get it.
    ''' </summary>
    Public Function SapModel(ByVal sapModelInterface As Type) As Object
        Return New ApiProxy(m_Handlers, sapModelInterface, "SapModel").GetTransparentProxy()
    End Function

    ''' <summary>
    ''' The program as a client of the bridge API (the fullest API) holds it: the application object
    ''' wrapped by BelvoTec's wOAPI with the version the program reports, as Helper.GetObject wraps a
    ''' running program. Its SapModel is what hosted parts are given.
    ''' </summary>
    Public Function ClientApplication() As BelvoTec.cOAPI
        Dim inner = ApplicationObject(GetType(BelvoTec.cOAPI))
        Return New BelvoTec.wOAPI(inner, DirectCast(inner, BelvoTec.cOAPI).GetOAPIVersionNumber())
    End Function

    ''' <summary>
    ''' A client's wrapped application object of the library whose cOAPI is asked for (SAP2000v20,
    ''' BelvoTec or LorbeTor), as that library wraps a running program.
    ''' </summary>
    Public Function ClientApplication(ByVal oapiInterface As Type) As Object
        If oapiInterface Is GetType(SAP2000v20.cOAPI) Then Return New SAP2000v20.wOAPI(ApplicationObject(oapiInterface))
        If oapiInterface Is GetType(LorbeTor.cOAPI) Then Return New LorbeTor.wOAPI(ApplicationObject(oapiInterface))
        Return ClientApplication()
    End Function

    ''' <summary>
    ''' The program's callback (cSchedulerCallBack of SAP2000v20 or BelvoTec, cBridgeDesignCallBack of
    ''' BelvoTec or LorbeTor) as the library wraps it for the client that it is handed to: its
    ''' SapModel is the wrapped model.
    ''' </summary>
    Public Function ClientCallBack(ByVal callbackInterface As Type) As Object
        Dim inner = New ApiProxy(m_Handlers, callbackInterface, "CallBack").GetTransparentProxy()
        If callbackInterface Is GetType(SAP2000v20.cSchedulerCallBack) Then Return New SAP2000v20.wSchedulerCallBack(inner)
        If callbackInterface Is GetType(BelvoTec.cSchedulerCallBack) Then Return New BelvoTec.wSchedulerCallBack(inner, CDbl(m_Handlers.OAPI_GetOAPIVersionNumber(Nothing)))
        If callbackInterface Is GetType(BelvoTec.cBridgeDesignCallBack) Then Return New BelvoTec.wBridgeDesignCallBack(inner, CDbl(m_Handlers.OAPI_GetOAPIVersionNumber(Nothing)))
        Return New LorbeTor.wBridgeDesignCallBack(inner)
    End Function

    ''' <summary>The licence answer of the stand-in: always refused.</summary>
    Public Function CheckMyLicense() As Boolean
        Return False
    End Function
End Class
