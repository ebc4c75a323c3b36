Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports Xunit
Imports ZENLELIX.Core.UI

''' <summary>
''' The converters of ZENLELIX.Core.UI both ways.
''' </summary>
Public Class ConverterTests

    <Fact>
    Public Sub EnumToBooleanChecksOnlyTheMatchingOption()
        Dim converter As New EnumToBooleanConverter
        ' Convert returns True only when the bound value equals the ConverterParameter.
        Assert.Equal(True, converter.Convert(eViewAction.ShowModal, GetType(Boolean), eViewAction.ShowModal, CultureInfo.InvariantCulture))
        Assert.Equal(False, converter.Convert(eViewAction.ShowNonmodal, GetType(Boolean), eViewAction.ShowModal, CultureInfo.InvariantCulture))
        Assert.Equal(eViewAction.ShowModal, converter.ConvertBack(True, GetType(eViewAction), eViewAction.ShowModal, CultureInfo.InvariantCulture))
        ' For False, ConvertBack returns the Binding.DoNothing sentinel, so the binding writes
        ' nothing back. Assert.Same checks that exact object.
        Assert.Same(Binding.DoNothing, converter.ConvertBack(False, GetType(eViewAction), eViewAction.ShowModal, CultureInfo.InvariantCulture))
    End Sub

    <Fact>
    Public Sub BooleanOrIsTrueWhenAnyValueIsTrue()
        Dim converter As New BooleanOrConverter
        Assert.Equal(True, converter.Convert(New Object() {False, True}, GetType(Boolean), Nothing, CultureInfo.InvariantCulture))
        ' Only Boolean True counts. The string "True" leaves the result False.
        Assert.Equal(False, converter.Convert(New Object() {False, "True"}, GetType(Boolean), Nothing, CultureInfo.InvariantCulture))
    End Sub

    <Fact>
    Public Sub BooleanToVisibilityConvertersHideTheRightCase()
        ' This converter collapses the element for False.
        Assert.Equal(Visibility.Collapsed, New BooleanToVisibilityCollapsedConverter().Convert(False, GetType(Visibility), Nothing, CultureInfo.InvariantCulture))
        ' This converter hides, but does not collapse, the element for True.
        Assert.Equal(Visibility.Hidden, New BooleanToVisibilityWhenFalseConverter().Convert(True, GetType(Visibility), Nothing, CultureInfo.InvariantCulture))
    End Sub

    <Fact>
    Public Sub StoredColourReadsBackTheSame()
        ' The program keeps a colour as the OLE integer &H00BBGGRR.
        Dim c As Media.Color = Media.Color.FromRgb(&H10, &H20, &H30)
        ' Red &H10, green &H20 and blue &H30 pack as blue in the high byte, giving &H302010.
        Assert.Equal(&H302010, ViewModelBase.GetIntegerFromColor(c))
        ' Converting the integer back gives the same colour, so the two methods are inverses for
        ' this value.
        Assert.Equal(c, ViewModelBase.GetColorFromInteger(&H302010))
    End Sub

End Class
