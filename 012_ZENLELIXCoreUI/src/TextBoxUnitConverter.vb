' Multi-binding converter that shows a stored number in a display unit and parses typed text back
' into the stored unit. Convert expects the raw value and an integer unit type, and stores the
' unit type in a field that ConvertBack reuses, so ConvertBack depends on a prior Convert call on
' the same instance. ConvertBack copies the current display-unit settings into the application
' calculator before validating the text.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports ZENLELIX.ZenvoTia

#Disable Warning IDE1006 ' Naming Styles
Public Class TextBoxUnitConverter
#Enable Warning IDE1006 ' Naming Styles
    Implements IMultiValueConverter

    Private _UnitType As cDisplayUnit.eType
    Private m_ConversionFactor As Double
    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
        ' Any unset or empty input shows an empty box instead of attempting conversion.
        For valCounter As Integer = 0 To values.Length - 1
            If values(valCounter) Is DependencyProperty.UnsetValue Then
                Return ""
            ElseIf CStr(values(valCounter)) = "" Then
                Return ""
            End If
        Next
        Dim Value As Double = CDbl(values(0))
        _UnitType = CType(CInt(values(1)), cDisplayUnit.eType)
        Return cDisplayUnit.GetDisplayValue(Value, _UnitType)
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        ' Both results are returned as a pair; on rejected input the raw text is sent back
        ' unchanged with the unit type.
        Dim returnValue(1) As Object
        returnValue(0) = value
        returnValue(1) = _UnitType
        Dim InputString As String

        Try
            InputString = CStr(value)
        Catch ex As Exception
            Throw New ArgumentException("Can not convert '" & value.ToString() & "' to a string")
        End Try
        xApplication.Calculator.Settings.CalculatorUnitType = _UnitType
        xApplication.Calculator.Settings.DBInteractiveColumnUnits.Length = DirectCast(xApplication.ObjectModel, cModel).CurrentDisplayUnitSet.DisplayUnits(_UnitType).Length
        xApplication.Calculator.Settings.DBInteractiveColumnUnits.Force = DirectCast(xApplication.ObjectModel, cModel).CurrentDisplayUnitSet.DisplayUnits(_UnitType).Force
        xApplication.Calculator.Settings.DBInteractiveColumnUnits.Temperature = DirectCast(xApplication.ObjectModel, cModel).CurrentDisplayUnitSet.DisplayUnits(_UnitType).Temperature
        xApplication.Calculator.Settings.LengthUnitSpecial = DirectCast(xApplication.ObjectModel, cModel).CurrentDisplayUnitSet.DisplayUnits(_UnitType).LengthUnitSpecial
        Dim AllowLineFeet = (_UnitType = cDisplayUnit.eType.kip_ft_F OrElse _UnitType = cDisplayUnit.eType.kN_mm_C)
        If cDisplayUnit.CheckNum(InputString, AllowLineFeet, False) = False Then
            cPgmMsgBox.Display($"{InputString} is an illegal value! Value was ignored.", MsgBoxStyle.Exclamation, "", False)
            Return returnValue
        End If
        ' Factor inverts the display conversion: a ConversionFactor of 1000 gives 0.001, so typing
        ' 2500 stores 2.5; a negative factor falls back to 1.
        Dim Factor As Double = 1.0 / DirectCast(xApplication.ObjectModel, cModel).CurrentDisplayUnitSet.DisplayUnits(_UnitType).ConversionFactor
        If Factor <= 0.0 Then Factor = 1.0
        If _UnitType = cDisplayUnit.eType.kN_mm_C Then
            ' For kN_mm_C the result is an integer, rounded by CInt to even: with Factor 0.5,
            ' input 5 gives 2.5 and stores 2.
            returnValue(0) = CInt(CInt(InputString) * Factor)

        Else
            returnValue(0) = CDbl(InputString) * Factor
        End If
        Return returnValue
    End Function

End Class
