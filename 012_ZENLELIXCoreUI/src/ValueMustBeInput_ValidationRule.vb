' Fails when nothing has been entered; any non-empty value passes.
Imports System.Windows.Controls
Imports System.Globalization

Public Class ValueMustBeInput_ValidationRule
    Inherits ValidationRule
    Public Overrides Function Validate(ByVal [value] As Object, ByVal cultureInfo As CultureInfo) As ValidationResult
        Dim result As New ValidationResult(True, Nothing)

        ' OrElse checks for Nothing first; whitespace-only text is not empty, so it passes.
        If [value] Is Nothing OrElse CStr([value]) = "" Then
            result = New ValidationResult(False, "A value must be entered")
        End If
        Return result
    End Function
End Class
