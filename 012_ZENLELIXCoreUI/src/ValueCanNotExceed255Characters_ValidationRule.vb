' Rejects text longer than 255 characters and reports the current length; for example, 300
' characters gives "Current length is 300."
Imports System.Windows.Controls
Imports System.Globalization

Public Class ValueCanNotExceed255Characters_ValidationRule
    Inherits ValidationRule
    Public Overrides Function Validate(ByVal [value] As Object, ByVal cultureInfo As CultureInfo) As ValidationResult
        Dim result As New ValidationResult(True, Nothing)

        ' Length is counted after converting the value to a string, so a number such as 12345
        ' counts as 5 characters.
        Dim len As Integer = CStr([value]).Length
        If len > 255 Then
            Dim msg As String = String.Format("Item length can not exceed 255 characters. Current length is {0}.", CStr(len))
            result = New ValidationResult(False, [msg])
        End If

        Return result
    End Function
End Class
