''' <summary>
''' Declares the parameters form with no members of its own.
''' </summary>
Public Class ParametersForm

End Class
