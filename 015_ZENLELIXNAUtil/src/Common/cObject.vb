Namespace Common
Public Class cObject
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Overridable. This base version reads nothing and returns False, and WriteTo likewise writes
    ''' nothing.
    ''' </summary>
    Public Overridable Function ReadFrom(ByVal stream As cXMLrw.Reader) As Boolean
        Dim rVal As Boolean
        Return rVal
    End Function
    Public Overridable Function WriteTo(ByVal stream As cXMLrw.Writer) As Boolean
        Dim rVal As Boolean
        Return rVal
    End Function
End Class
End Namespace
