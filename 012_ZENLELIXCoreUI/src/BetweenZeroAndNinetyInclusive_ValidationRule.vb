Imports System.Globalization
Imports System.Windows.Controls

''' <summary>
'''  This validation rule requires that the property value be between 0 and 90 deg, inclusive.
''' </summary>
Public Class BetweenZeroAndNinetyInclusive_ValidationRule : Inherits ZENLELIX.Core.UI.ValidationRuleBase

    ''' <summary>
    ''' Bounds are inclusive, so 0 and 90 pass, while 90.5 or -0.1 fail.
    ''' </summary>
    Public Overrides Function Validate(value As Object, cultureInfo As CultureInfo) As ValidationResult

        'declare return value
        Dim returnValue As New ValidationResult(True, Nothing)

        'declare/initialize variables
        Dim dValue As Double

        'test to see if the value is a number
        If GetNumericValueToValidate(value, dValue) = False Then

            returnValue = New ValidationResult(False, "Illegal value. Value must be numeric or numeric plus recognized units")

        End If

        'test if value is within limits
        If dValue < 0 OrElse dValue > 90 Then

            ' This check also runs after a failed numeric test, so an out-of-range dValue replaces
            ' the non-numeric message.
            returnValue = New ValidationResult(False, "Value must be between 0 and 90:  0 <= Value <= 90")

        End If

        Return returnValue

    End Function

End Class
