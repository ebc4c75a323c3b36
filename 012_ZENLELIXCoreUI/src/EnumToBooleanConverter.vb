' Binds a Boolean, like IsChecked, to the enum value passed as parameter, which must be the value
' itself, since Equals against a string name is False.
Imports System.Globalization
Imports System.Windows.Data

#Disable Warning IDE1006 ' Naming Styles
Public Class EnumToBooleanConverter
#Enable Warning IDE1006 ' Naming Styles
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object,
                            culture As CultureInfo) As Object Implements IValueConverter.Convert
        Return value.Equals(parameter)
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object,
                                culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        ' Unchecking returns Binding.DoNothing so the source keeps the value chosen elsewhere.
        Return If(value.Equals(True), parameter, System.Windows.Data.Binding.DoNothing)
    End Function
End Class
