' Accepts only positive numbers; zero, negatives and unparsable input fail.
Imports System.Windows.Controls
Imports System.Globalization

Public Class GreaterThanZero_ValidationRule
    Inherits ValidationRuleBase
    Public Overrides Function Validate(ByVal [value] As Object, ByVal cultureInfo As CultureInfo) As ValidationResult
        Dim result As New ValidationResult(True, Nothing)

        Dim numericValue As Double
        If Not GetNumericValueToValidate([value], numericValue) Then
            ' Error getting the value entered
            result = New ValidationResult(False, "Illegal value. Value must be numeric or numeric plus recognized units")
            ' Without this return, the default 0 left by a failed parse would fail the positivity
            ' test and replace the illegal-value message.
            Return result
        End If
        If numericValue <= 0 Then
            result = New ValidationResult(False, "Value can not be negative or zero")
        End If

        Return result

    End Function
End Class
