' Accepts numbers from 0 up to but not including 360 and rejects unparsable input; for example
' 359.9 passes and 360 fails.
Imports System.Windows.Controls
Imports System.Globalization

Public Class BetweenZeroAndThreeSixty_ValidationRule
    Inherits ValidationRuleBase
    Public Overrides Function Validate(ByVal [value] As Object, ByVal cultureInfo As CultureInfo) As ValidationResult
        Dim result As New ValidationResult(True, Nothing)

        Dim numericValue As Double
        If Not GetNumericValueToValidate([value], numericValue) Then
            ' Error getting the value entered
            result = New ValidationResult(False, "Illegal value. Value must be numeric or numeric plus recognized units")
        End If
        ' The lower bound is inclusive and the upper bound exclusive. A failed parse leaves
        ' numericValue at 0, which passes here and keeps the illegal-value message.
        If numericValue < 0 OrElse numericValue >= 360 Then
            result = New ValidationResult(False, "Value must be between 0 and 360:  0 <= Value < 360")
        End If

        Return result

    End Function
End Class
