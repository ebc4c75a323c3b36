' Accepts numbers strictly between 0 and 1 and rejects unparsable input; for example 0.001 passes
' while 0 and 1 fail.
Imports System.Windows.Controls
Imports System.Globalization

Public Class BetweenZeroAndOneExclusive_ValidationRule
    Inherits ValidationRuleBase
    Public Overrides Function Validate(ByVal [value] As Object, ByVal cultureInfo As CultureInfo) As ValidationResult
        Dim result As New ValidationResult(True, Nothing)

        Dim numericValue As Double
        If Not GetNumericValueToValidate([value], numericValue) Then
            ' Error getting the value entered
            result = New ValidationResult(False, "Illegal value. Value must be numeric or numeric plus recognized units")
        End If
        ' IsValid guards the range test because a failed parse leaves numericValue at 0. That
        ' value is outside this range and would overwrite the illegal-value message.
        If result.IsValid AndAlso (numericValue <= 0 OrElse numericValue >= 1) Then
            result = New ValidationResult(False, "Value must be between 0 and 1, exclusive:  0 < Value < 1")
        End If

        Return result

    End Function
End Class
