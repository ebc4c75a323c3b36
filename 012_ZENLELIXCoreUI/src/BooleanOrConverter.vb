' Reduces a multi-binding's values to one Boolean: True once any value is a Boolean True,
' otherwise False.
Imports System.Globalization
Imports System.Windows.Data

Public Class BooleanOrConverter
    Implements IMultiValueConverter

    Public Function Convert(values As Object(), targetType As Type, parameter As Object,
                            culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
        For Each value As Object In values
            ' Non-Boolean entries, such as Nothing or unset values, are skipped rather than
            ' rejected; an empty array yields False.
            If TypeOf value Is Boolean AndAlso CType(value, Boolean) Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Function ConvertBack(value As Object, targetTypes As Type(), parameter As Object,
                                culture As CultureInfo) As Object() _
        Implements IMultiValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class
