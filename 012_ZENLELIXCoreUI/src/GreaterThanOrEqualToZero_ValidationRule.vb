' Accepts zero and positive numbers and rejects negatives and unparsable input.
Imports System.Windows.Controls
Imports System.Globalization

Public Class GreaterThanOrEqualToZero_ValidationRule
    Inherits ValidationRuleBase
    Public Overrides Function Validate(ByVal [value] As Object, ByVal cultureInfo As CultureInfo) As ValidationResult
        Dim result As New ValidationResult(True, Nothing)

        Dim numericValue As Double
        If Not GetNumericValueToValidate([value], numericValue) Then
            ' Error getting the value entered
            result = New ValidationResult(False, "Illegal value. Value must be numeric or numeric plus recognized units")
        End If
        ' This is checked even when parsing failed. numericValue then remains 0, which is not
        ' negative, so the illegal-value result is what comes back.
        If numericValue < 0 Then
            result = New ValidationResult(False, "Value can not be negative")
        End If

        Return result

    End Function
End Class
