''' <summary>
''' Event data holding a command parameter; the derived class adds a Cancel flag.
''' </summary>
Public Class CommandEventArgs
    Inherits EventArgs
    Public Property Parameter() As Object
End Class


Public Class CancelCommandEventArgs
    Inherits CommandEventArgs
    Public Property Cancel() As Boolean
End Class
