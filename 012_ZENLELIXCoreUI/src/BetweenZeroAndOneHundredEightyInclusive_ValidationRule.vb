' Accepts numbers from 0 to 180 inclusive and rejects unparsable input or values such as -0.1 or
' 180.5.
Imports System.Windows.Controls
Imports System.Globalization

Public Class BetweenZeroAndOneHundredEightyInclusive_ValidationRule
    Inherits ValidationRuleBase
    Public Overrides Function Validate(ByVal [value] As Object, ByVal cultureInfo As CultureInfo) As ValidationResult
        Dim result As New ValidationResult(True, Nothing)

        Dim numericValue As Double
        If Not GetNumericValueToValidate([value], numericValue) Then
            ' Error getting the value entered
            result = New ValidationResult(False, "Illegal value. Value must be numeric or numeric plus recognized units")
        End If
        ' This test runs even after a failed parse. The unparsed numericValue stays at its default
        ' 0, inside the range, so the illegal-value message survives.
        If numericValue < 0 OrElse numericValue > 180 Then
            result = New ValidationResult(False, "Value must be between 0 and 180:  0 <= Value <= 180")
        End If

        Return result

    End Function
End Class
