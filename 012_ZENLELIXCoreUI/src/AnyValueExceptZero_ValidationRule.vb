' Rejects input that cannot be read as a number, and rejects zero; every other number, negative
' ones included, passes.
Imports System.Windows.Controls
Imports System.Globalization

Public Class AnyValueExceptZero_ValidationRule
    Inherits ValidationRuleBase
    Public Overrides Function Validate(ByVal [value] As Object, ByVal cultureInfo As CultureInfo) As ValidationResult
        Dim result As New ValidationResult(True, Nothing)

        Dim numericValue As Double
        If Not GetNumericValueToValidate([value], numericValue) Then
            ' Error getting the value entered
            result = New ValidationResult(False, "Illegal value. Value must be numeric or numeric plus recognized units")
            ' Returning here keeps the zero test off an unparsed value. That value stays at its
            ' default 0 and would replace the illegal-value message.
            Return result
        End If
        If numericValue = 0 Then
            result = New ValidationResult(False, "Value can not be zero")
        End If

        Return result

    End Function
End Class
