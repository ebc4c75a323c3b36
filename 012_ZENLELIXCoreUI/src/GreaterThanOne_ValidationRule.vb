' Accepts only numbers strictly above 1; 1 itself and anything unparsable are rejected.
Imports System.Windows.Controls
Imports System.Globalization

Public Class GreaterThanOne_ValidationRule
    Inherits ValidationRuleBase
    Public Overrides Function Validate(ByVal [value] As Object, ByVal cultureInfo As CultureInfo) As ValidationResult
        Dim result As New ValidationResult(True, Nothing)

        Dim numericValue As Double
        ' ElseIf keeps the bound check off unparsed input, whose default 0 would otherwise replace
        ' the illegal-value message with the greater-than-one one.
        If Not GetNumericValueToValidate([value], numericValue) Then
            ' Error getting the value entered
            result = New ValidationResult(False, "Illegal value. Value must be numeric or numeric plus recognized units")
        ElseIf numericValue <= 1 Then
            result = New ValidationResult(False, "Value must be greater than one")
        End If

        Return result

    End Function
End Class
