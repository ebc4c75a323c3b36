''' <summary>
''' Form that shows a stored cable-stayed two-tower picture, zoomed to fit, when it loads, and
''' closes when Button1 is clicked.
''' </summary>
Public Class fParametricView
    Private Sub fParametricView_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PictureBox1.BackgroundImage = My.Resources.Cable_Stayed_Two_Tower
        PictureBox1.BackgroundImageLayout = ImageLayout.Zoom
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
