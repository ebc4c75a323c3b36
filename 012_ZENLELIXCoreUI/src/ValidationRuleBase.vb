' Base class for the numeric WPF validation rules, supplying the one parser they all share.
Imports System.Windows.Controls

Public MustInherit Class ValidationRuleBase
    Inherits ValidationRule

    ''' <summary>
    ''' Tries plain numeric conversion first, then CheckNum on the string form. Any exception yields
    ''' False, and when False is returned numericValue is left untouched.
    ''' </summary>
    Protected Function GetNumericValueToValidate(ByVal [value] As Object, ByRef numericValue As Double) As Boolean
        Try
            If IsNumeric([value]) Then
                numericValue = CDbl([value])
                Return True
            End If

            Dim strValue As String = CStr([value])
            If ZenvoTia.cDisplayUnit.CheckNum(strValue, False, True) Then
                numericValue = CDbl(strValue)
                Return True
            End If

            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
