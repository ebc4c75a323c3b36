' Stand-in for the maker's Direct3D 11 engine (ZENLELIX.ZenvoTia.DX11.Input): the mouse state of a 3D view.
Namespace ZENLELIX.ZenvoTia.DX11.Input

    Public Class Input
        Private m_Down As MouseButtons = MouseButtons.None
        Private m_Last As Drawing.Point

        Public Sub MouseDown(e As MouseEventArgs)
            m_Down = e.Button
            m_Last = e.Location
        End Sub

        Public Sub MouseUp(e As MouseEventArgs)
            m_Down = MouseButtons.None
        End Sub

        ''' <summary>True, with the movement since the last call, while a button is held.</summary>
        Public Function MouseMove(e As MouseEventArgs, ByRef dx As Integer, ByRef dy As Integer) As Boolean
            dx = e.X - m_Last.X
            dy = e.Y - m_Last.Y
            m_Last = e.Location
            Return m_Down <> MouseButtons.None
        End Function
    End Class

End Namespace
