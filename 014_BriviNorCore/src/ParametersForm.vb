''' <summary>
''' Declares an empty ParametersForm class that adds no members of its own.
''' </summary>
Public Class ParametersForm

End Class
