' Fails values whose string form CheckNum rejects and echoes the value in the message.
Imports System.Windows.Controls
Imports System.Globalization

Public Class ValueMustPassCheckNum_ValidationRule
    Inherits ValidationRule
    Public Overrides Function Validate(ByVal [value] As Object, ByVal cultureInfo As CultureInfo) As ValidationResult
        Dim result As New ValidationResult(True, Nothing)

        Dim strValue As String = ""
        ' A value that CStr cannot convert gets a generic message, since there is no string to
        ' echo.
        Try
            strValue = CStr([value])
        Catch ex As Exception
            result = New ValidationResult(False, "Illegal value")
            Return result
        End Try

        ' The base parser passes True as the last argument, but this call passes False.
        If ZenvoTia.cDisplayUnit.CheckNum(strValue, False, False) = False Then
            result = New ValidationResult(False, String.Format("{0} is an illegal value", strValue))
        End If

        Return result
    End Function
End Class
