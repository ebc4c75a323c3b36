Imports System.Globalization
Imports System.Windows.Controls
Imports Xunit
Imports ZENLELIX.Core.UI

''' <summary>
''' The numeric validation rules of ZENLELIX.Core.UI on values inside, on and outside their bounds.
''' </summary>
Public Class ValidationRuleTests

    ''' <summary>
    ''' Activator needs a public parameterless constructor on each rule. Values are passed as
    ''' strings, as a text box's binding hands them over.
    ''' </summary>
    Private Shared Function IsValid(ruleType As Type, value As Object) As Boolean
        Dim rule As ValidationRule = CType(Activator.CreateInstance(ruleType), ValidationRule)
        Return rule.Validate(value, CultureInfo.InvariantCulture).IsValid
    End Function

    ''' <summary>
    ''' Each row gives one value on or just inside the bound and one just outside it. For example,
    ''' 359.9 passes and 360 fails for the 0 to 360 rule, so its upper bound is exclusive, while 180
    ''' passes the inclusive 0 to 180 rule.
    ''' </summary>
    <Theory>
    <InlineData(GetType(GreaterThanZero_ValidationRule), "0.001", "0")>
    <InlineData(GetType(GreaterThanOrEqualToZero_ValidationRule), "0", "-0.001")>
    <InlineData(GetType(LessThanOrEqualToZero_ValidationRule), "0", "0.001")>
    <InlineData(GetType(AnyValueExceptZero_ValidationRule), "-3", "0")>
    <InlineData(GetType(GreaterThanOne_ValidationRule), "1.01", "1")>
    <InlineData(GetType(GreaterThanOrEqualToOne_ValidationRule), "1", "0.99")>
    <InlineData(GetType(BetweenZeroAndOneInclusive_ValidationRule), "1", "1.01")>
    <InlineData(GetType(BetweenZeroAndOneExclusive_ValidationRule), "0.5", "1")>
    <InlineData(GetType(GreaterThanZeroLessThanOrEqualToOne_ValidationRule), "1", "0")>
    <InlineData(GetType(GreaterThanZeroLessThanOrEqualToOneHalf_ValidationRule), "0.5", "0.51")>
    <InlineData(GetType(BetweenZeroAndThreeSixty_ValidationRule), "359.9", "360")>
    <InlineData(GetType(BetweenMinusThreeSixtyAndThreeSixtyInclusive_ValidationRule), "-360", "360.1")>
    <InlineData(GetType(BetweenZeroAndOneHundredEightyInclusive_ValidationRule), "180", "-1")>
    <InlineData(GetType(BetweenZeroAndNinetyInclusive_ValidationRule), "90", "90.5")>
    <InlineData(GetType(BetweenHalfAndTwentyTwoAndHalf_ValidationRule), "22.5", "0.4")>
    Public Sub RuleAcceptsGoodAndRejectsBadValue(ruleType As Type, good As String, bad As String)
        ' InvariantCulture makes "0.001" parse with a dot as the decimal separator.
        Assert.True(IsValid(ruleType, good))
        Assert.False(IsValid(ruleType, bad))
    End Sub

    <Fact>
    Public Sub NumericRuleRejectsTextThatIsNoNumber()
        ' Text that does not parse as a number yields an invalid result.
        Assert.False(IsValid(GetType(GreaterThanOrEqualToZero_ValidationRule), "abc"))
    End Sub

    <Fact>
    Public Sub TextRulesRejectEmptyAndOverlongText()
        Assert.True(IsValid(GetType(ValueMustBeInput_ValidationRule), "Group1"))
        Assert.False(IsValid(GetType(ValueMustBeInput_ValidationRule), ""))
        ' The limit is inclusive: 255 characters pass and 256 fail.
        Assert.True(IsValid(GetType(ValueCanNotExceed255Characters_ValidationRule), New String("a"c, 255)))
        Assert.False(IsValid(GetType(ValueCanNotExceed255Characters_ValidationRule), New String("a"c, 256)))
    End Sub

End Class
