' Stand-in for the main analysis program (not in this repository): how it starts the plug-in
' 016_CytaBex. The program creates the plug-in's cPlugin and calls Main(SapModel, callback); the
' plug-in keeps the model locked until it calls the callback's Finish. The program runs its window
' loop meanwhile; this stand-in ends when the plug-in finishes.

Imports System.Windows.Forms

''' <summary>
''' The program's plug-in callback: Finish records the plug-in's return code and ends the wait.
''' </summary>
Public Class PluginCallback
    Implements SAP2000v20.cPluginCallback

    Private m_ErrorFlag As Integer
    Private m_Finished As Boolean
    Public ReadOnly Context As New ApplicationContext

    Public ReadOnly Property ErrorFlag As Integer Implements SAP2000v20.cPluginCallback.ErrorFlag
        Get
            Return m_ErrorFlag
        End Get
    End Property

    Public ReadOnly Property Finished As Boolean Implements SAP2000v20.cPluginCallback.Finished
        Get
            Return m_Finished
        End Get
    End Property

    Public Sub Finish(ByVal iVal As Integer) Implements SAP2000v20.cPluginCallback.Finish
        m_ErrorFlag = iVal
        m_Finished = True
        Context.ExitThread()
    End Sub
End Class

Public Module CytaBexStart
    ''' <summary>
    ''' Starts the plug-in on the host's model and runs the window loop until it finishes; returns
    ''' the code it finished with.
    ''' </summary>
    Public Function Run(ByVal app As HostApp) As Integer
        Application.EnableVisualStyles()
        Dim callback As New PluginCallback
        Dim plugin As New CytaBex.cPlugin
        plugin.Main(DirectCast(app.SapModel(GetType(BelvoTec.cSapModel)), BelvoTec.cSapModel), callback)
        If Not callback.Finished Then Application.Run(callback.Context)
        Return callback.ErrorFlag
    End Function
End Module
