Imports System.Windows.Controls
Imports System.Globalization

Public Class GreaterThanZeroLessThanOrEqualToOneHalf_ValidationRule
    Inherits ValidationRuleBase
    Public Overrides Function Validate(ByVal [value] As Object, ByVal cultureInfo As CultureInfo) As ValidationResult
        Dim result As New ValidationResult(True, Nothing)

        Dim numericValue As Double
        If Not GetNumericValueToValidate([value], numericValue) Then
            ' Error getting the value entered
            result = New ValidationResult(False, "Illegal value. Value must be numeric or numeric plus recognized units")
            ' Returning early stops the range test from seeing the unparsed default 0. That value
            ' would fail the test and replace the illegal-value message.
            Return result
        End If
        If numericValue <= 0 OrElse numericValue > 0.5 Then
            result = New ValidationResult(False, "Value must be greater than zero and less than or equal to 0.5; 0 < value <= 0.5")
        End If

        Return result

    End Function
End Class
