' Accepts numbers from -360 to 360 inclusive and flags input that cannot be read as a number; for
' example -360 and 360 pass and 360.1 fails.
Imports System.Windows.Controls
Imports System.Globalization

Public Class BetweenMinusThreeSixtyAndThreeSixtyInclusive_ValidationRule
    Inherits ValidationRuleBase
    Public Overrides Function Validate(ByVal [value] As Object, ByVal cultureInfo As CultureInfo) As ValidationResult
        Dim result As New ValidationResult(True, Nothing)

        Dim numericValue As Double
        If Not GetNumericValueToValidate([value], numericValue) Then
            ' Error getting the value entered
            result = New ValidationResult(False, "Illegal value. Value must be numeric or numeric plus recognized units")
        End If
        ' This test also runs after a failed parse. numericValue then keeps its default 0, which
        ' is in range, so the illegal-value result is the one returned.
        If numericValue < -360 OrElse numericValue > 360 Then
            result = New ValidationResult(False, "Value must be between -360 and 360:  -360 <= Value <= 360")
        End If

        Return result

    End Function
End Class
