' The host calls this COM class for two things: Info returns the description text, and Main passes
' in the model and the callback. Main stores both so other code can reach them through sapModel
' and saplugIn. It then opens the main form without waiting for it to close. If startup throws,
' Main shows the message and calls Finish on the callback.
Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

Imports BelvoTec

Namespace CytaBex
<ComClass(cPlugin.ClassId, cPlugin.InterfaceId, cPlugin.EventsId)> _
Public Class cPlugin
#Region "model class creation for use when the class is called"

    ''' <summary>
    ''' These identifiers define the class's registered COM identity, so changing them changes what
    ''' the host finds.
    ''' </summary>
    Public Const ClassId As String = "8d1b6253-4a7e-47a1-a527-7cce5fe4685a"
    Public Const InterfaceId As String = "74d1467b-5a99-43dd-a540-82438cd4d8cc"
    Public Const EventsId As String = "35ea5e2d-821b-41f7-b64f-37521527304c"

#End Region

#Region "User Defined Model Class Variables"
    Private my_sapModel As cSapModel     'Declare my_sapModel as a cSapModel instance
    Private my_sapPlugIn As cPluginCallback  'Declare my_sapPlugin as a cPluginCallback instance
#End Region

#Region "Class Constructor"

    'Class Constructor
    Public Sub New()

    End Sub
#End Region

#Region "properties for the class"
    ''' <summary>
    ''' This stays Nothing until Main has run.
    ''' </summary>
    Public ReadOnly Property sapModel As cSapModel
        Get
            Return my_sapModel
        End Get
    End Property

    Public ReadOnly Property saplugIn As cPluginCallback
        Get
            Return my_sapPlugIn
        End Get
    End Property
#End Region

#Region "Functions for the Class"

    ''' <summary>
    ''' The {0} placeholders become new lines and the version comes from the executing assembly. The
    ''' function always returns 0.
    ''' </summary>
    Public Function Info(ByRef Text As String) As Integer
        Text = String.Format("CytaBex v" & System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString() & " {0}Copyright (C) Example Engineering Ltd., 2024{0}{0}This tool determines optimal scale factors for applied loads to achieve specified force and displacement goals.", Environment.NewLine)

        Return 0
    End Function

    Public Sub Main(ByRef SapModel As cSapModel, ByRef ISapPlugin As cPluginCallback)
        Try
            'set the objects in the plugin class
            my_sapPlugIn = ISapPlugin
            my_sapModel = SapModel

            ' With no model, Main ends the plugin through the callback and opens no form.
            If my_sapModel Is Nothing Then
                my_sapPlugIn.Finish(230893416)
                Return
            End If

            Dim frm As New LoadOptimizationDataForm(Me)
            ' Show does not wait for the form to close, so Main returns while the form stays open.
            frm.Show()
        Catch exc As Exception
            MsgBox(String.Format("An error occurred while starting CytaBex.{0}",
                                 Environment.NewLine) &
                   "Error Message: " & exc.Message)
            ' Unlock the model and close the plugin
            my_sapPlugIn.Finish(0)
        End Try

    End Sub

#End Region

End Class
End Namespace
