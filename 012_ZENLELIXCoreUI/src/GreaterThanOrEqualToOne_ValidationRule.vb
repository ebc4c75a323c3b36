' Accepts numbers of 1 or more and rejects input that cannot be parsed; for example 1 passes and
' 0.999 fails.
Imports System.Windows.Controls
Imports System.Globalization

Public Class GreaterThanOrEqualToOne_ValidationRule
    Inherits ValidationRuleBase
    Public Overrides Function Validate(ByVal [value] As Object, ByVal cultureInfo As CultureInfo) As ValidationResult
        Dim result As New ValidationResult(True, Nothing)

        Dim numericValue As Double
        If Not GetNumericValueToValidate([value], numericValue) Then
            ' Error getting the value entered
            result = New ValidationResult(False, "Illegal value. Value must be numeric or numeric plus recognized units")
            ' The early return keeps the unparsed default of 0, which is below 1, from overwriting
            ' the illegal-value message.
            Return result
        End If
        If numericValue < 1 Then
            result = New ValidationResult(False, "Value must be greater than or equal to one")
        End If

        Return result

    End Function
End Class
