''' <summary>
''' Closes each message box that the code under test opens (they are modal and would wait for a click) and counts
''' them. Its timer ticks inside the message box's own message loop.
''' </summary>
Friend NotInheritable Class MessageBoxCloser
    Implements IDisposable

    Private ReadOnly m_Timer As New Timer With {.Interval = 50}
    Public Property Count As Integer

    Public Sub New()
        AddHandler m_Timer.Tick, AddressOf CloseMessageBoxes
        m_Timer.Start()
    End Sub

    Private Sub CloseMessageBoxes(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.GetType().Name = "MessageBoxForm" Then
                Count += 1
                f.Close()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Timer.Dispose()
    End Sub
End Class
