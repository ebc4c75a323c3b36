' Two one-way converters turn a Boolean binding source into a Visibility value. One shows the
' element when True and collapses it when False; the other does the reverse but hides instead of
' collapsing, so the hidden element still takes up layout space.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data

#Disable Warning IDE1006 ' Naming Styles
Public Class BooleanToVisibilityCollapsedConverter
#Enable Warning IDE1006 ' Naming Styles
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object,
                            culture As CultureInfo) As Object Implements IValueConverter.Convert
        ' Any non-Boolean value, including Nothing, raises NotSupportedException rather than
        ' picking a default visibility.
        If TypeOf value Is Boolean Then
            Return If(CType(value, Boolean), Visibility.Visible, Visibility.Collapsed)
        End If
        Throw New NotSupportedException()
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object,
                                culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()

    End Function

End Class
Public Class BooleanToVisibilityWhenFalseConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object,
                            culture As CultureInfo) As Object Implements IValueConverter.Convert
        If TypeOf value Is Boolean Then
            ' True gives Hidden, not Collapsed, so a True source leaves an empty gap where the
            ' element would be.
            Return If(CType(value, Boolean), Visibility.Hidden, Visibility.Visible)
        End If
        Throw New NotSupportedException()
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object,
                                culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class
