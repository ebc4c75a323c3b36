Imports System.ComponentModel
Imports Xunit
Imports ZENLELIX.ZenvoTia

Public Class EnumConverterTests

    ''' <summary>
    ''' The attribute is what lets TypeDescriptor.GetConverter return cEnumTypeConverter for this
    ''' enum.
    ''' </summary>
    <TypeConverter(GetType(cEnumTypeConverter))>
    Public Enum eSupport
        <Description("Fixed base")> Fixed = 1
        <Description("Pinned base")> Pinned = 2
        ''' <summary>
        ''' Free has no Description; with False as the last argument, its name "Free" is used in
        ''' both directions.
        ''' </summary>
        Free = 5
    End Enum

    <Fact>
    Public Sub Description_AndValue_ConvertBothWays()
        Assert.Equal("Pinned base", cEnumTypeConverter.GetEnumDescription(eSupport.Pinned))
        Assert.Equal("Free", cEnumTypeConverter.GetEnumDescription(eSupport.Free, False))
        ' A description maps back to the member's integer value: "Pinned base" gives 2.
        Assert.Equal(2, cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eSupport), "Pinned base"))
        Assert.Equal(5, cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eSupport), "Free", False))

        Dim conv = TypeDescriptor.GetConverter(GetType(eSupport))
        Assert.Equal("Fixed base", conv.ConvertToString(eSupport.Fixed))
        Assert.Equal(eSupport.Pinned, conv.ConvertFromString("Pinned base"))
    End Sub

    <Fact>
    Public Sub UnknownDescription_OrNoEnum_Throws()
        ' A description that no member has raises a BadArgument cException, and so does a type
        ' that is not an enum.
        Dim ex = Assert.Throws(Of cException)(Function() cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eSupport), "Rolled base"))
        Assert.Equal(cException.eType.BadArgument, ex.ErrorType)
        Assert.Throws(Of cException)(Function() cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(String), "Free"))
    End Sub
End Class
