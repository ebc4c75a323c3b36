Public Class cPlaceholder
End Class
