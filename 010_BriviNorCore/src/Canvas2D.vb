' Wraps a GDI graphic viewer in a PictureBox so the viewer can draw and handle view changes on
' this control. SetModel gives that viewer a model and resets its view.
Imports System.ComponentModel
Imports ZENLELIX.NAUtil.Gr2D.cGraphicViewerGDI
Imports ZENLELIX.NAUtil.Gr2D
Imports ZENLELIX.NAUtil
Imports ZENLELIX.NAUtil.Common
Imports System.ComponentModel.Design

Partial Public Class Canvas2D
    Inherits PictureBox

#Region "Properties"
    Public WithEvents Viewer As Gr2D.cGraphicViewerGDI
#End Region


#Region "Constructors"
    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Passing Me ties the viewer to this control. Viewer is only assigned here, so SetModel
        ' needs the constructor to have run.
        Me.Viewer = New ZENLELIX.NAUtil.Gr2D.cGraphicViewerGDI(Me)
        ' Uses the application's shared custom cursor set.
        Me.Viewer.CustomCursors = cApp.CustomCursors
        ' Double buffering reduces flicker when the control is redrawn.
        Me.DoubleBuffered = True

    End Sub

#End Region

#Region "Methods"

    Private Sub cCanvas2D_MouseEnter(sender As Object, e As EventArgs) Handles MyBase.MouseEnter
    End Sub

    Private Sub cCanvas2D_MouseLeave(sender As Object, e As EventArgs) Handles MyBase.MouseLeave
    End Sub

    Private Sub cCanvas2D_MouseDown(sender As Object, e As EventArgs) Handles MyBase.MouseDown

    End Sub

    Private Sub cCanvas2D_MouseMove(sender As Object, e As EventArgs) Handles MyBase.MouseMove
    End Sub

    Private Sub cCanvas2D_MouseUp(sender As Object, e As EventArgs) Handles MyBase.MouseUp

    End Sub

    Private Sub cCanvas2D_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint

    End Sub

    ''' <summary>
    ''' Assigns the model before ResetView, so the reset works on the new model.
    ''' </summary>
    Public Sub SetModel(inModel As Gr2D.cGraphicModel)
        Me.Viewer.GraphicModel = inModel
        Me.Viewer.ResetView(True)
    End Sub

#End Region

End Class
