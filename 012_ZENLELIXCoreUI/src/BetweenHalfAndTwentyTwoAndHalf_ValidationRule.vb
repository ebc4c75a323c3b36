' Accepts numbers from 0.5 to 22.5 inclusive and rejects unparsable or out-of-range input; for
' example 22.5 passes while 22.51 and 0.49 fail.
Imports System.Windows.Controls
Imports System.Globalization

Public Class BetweenHalfAndTwentyTwoAndHalf_ValidationRule
    Inherits ValidationRuleBase
    Public Overrides Function Validate(ByVal [value] As Object, ByVal cultureInfo As CultureInfo) As ValidationResult
        Dim result As New ValidationResult(True, Nothing)

        Dim numericValue As Double
        ' With ElseIf, the range test runs only on a parsed value, so an unparsable entry always
        ' reports the illegal-value message.
        If Not GetNumericValueToValidate([value], numericValue) Then
            ' Error getting the value entered
            result = New ValidationResult(False, "Illegal value. Value must be numeric or numeric plus recognized units")
        ElseIf numericValue < 0.5 OrElse numericValue > 22.5 Then
            result = New ValidationResult(False, "Value must be between 0.5 and 22.5, inclusive:  0.5 <= Value <= 22.5")
        End If

        Return result

    End Function
End Class
