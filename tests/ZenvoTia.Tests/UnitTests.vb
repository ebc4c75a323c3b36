Imports Xunit
Imports ZENLELIX.ZenvoTia

' Under Mono the test host now and then died of a native SIGSEGV while the test classes ran side by
' side, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Shares the "units" collection with GlobalConverterTests, because both set the global model and
''' the display units.
''' </summary>
<Collection("units")>
Public Class UnitTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds the class anew for each test, so every test starts from this model and these
    ''' display units; Dispose clears them again.
    ''' </summary>
    Public Sub New()
        ' a model stored in kip, inch, F, shown in kN, m, C
        Dim model As New cObjectModel(True, New cUnits(cUnits.eLength.inch, cUnits.eForce.kip, cUnits.eTemperature.Fahrenheit))
        xApplication.ObjectModels.Clear()
        xApplication.CurrentObjectModelIndex = xApplication.ObjectModels.Add(model)
        cDisplayUnit.UpdateCurrentUnitsToDefaults(cDisplayUnit.eDefaultUnitsSetType.UserDefault, cUnits.eLength.m, cUnits.eForce.kN, cUnits.eTemperature.C)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        xApplication.ObjectModels.Clear()
        xApplication.CurrentObjectModelIndex = -1
    End Sub

    <Fact>
    Public Sub DatabaseValues_ConvertToDisplayUnitsAndBack()
        ' 1 ksi = 6894.757 kN/m2; 10 in = 0.254 m; 212 F = 100 C
        Assert.Equal(6894.757, cDisplayUnit.GetValueInDisplayUnits(1.0, cDisplayUnit.eType.Stress), 3)
        Assert.Equal(0.254, cDisplayUnit.GetValueInDisplayUnits(10.0, cDisplayUnit.eType.Length), 9)
        Assert.Equal(100.0, cDisplayUnit.GetValueInDisplayUnits(212.0, cDisplayUnit.eType.Temperature), 9)
        ' Back from display units to the database; the looser tolerance allows for 6894.757 being
        ' rounded.
        Assert.Equal(1.0, cDisplayUnit.SetValueFromDisplayUnits(6894.757, cDisplayUnit.eType.Stress), 6)
        Assert.Equal(10.0, cDisplayUnit.SetValueFromDisplayUnits(0.254, cDisplayUnit.eType.Length), 9)
        Assert.Equal(212.0, cDisplayUnit.SetValueFromDisplayUnits(100.0, cDisplayUnit.eType.Temperature), 9)
        ' a kind given by number: 22 is a translation (length)
        Assert.Equal(0.254, cDisplayUnit.GetValueInDisplayUnits(10.0, CType(22, cDisplayUnit.eType)), 9)
        ' A unitless value passes through unchanged.
        Assert.Equal(7.0, cDisplayUnit.GetValueInDisplayUnits(7.0, cDisplayUnit.eType.Unitless))
        ' The stress unit's name follows the display units: kN over m2.
        Assert.Equal("kN/m2", cDisplayUnit.Name(cDisplayUnit.eType.Stress, False))
    End Sub

    <Fact>
    Public Sub UnitFactors_TurnGivenUnitsIntoDatabaseUnits()
        ' The factor turns 1 cm into inches: 1 / 2.54.
        Assert.Equal(1.0 / 2.54, cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.cm), 12)
        ' 1 ft = 12 in.
        Assert.Equal(12.0, cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.Foot), 12)
        ' 1 kN/cm = 0.5710147 kip/in
        Assert.Equal(0.5710147, cDisplayUnit.ForceOverLengthFactorUnitToDB(cUnits.eForce.kN, cUnits.eLength.cm), 6)
        ' 1 lb/ft3 = 1/1728000 kip/in3
        Assert.Equal(1.0 / 1728000.0, cDisplayUnit.DensityFactorUnitToDB(cUnits.eForce.lb, cUnits.eLength.Foot), 15)
        ' A kip-inch database is not metric.
        Assert.False(xApplication.ObjectModel.DatabaseUnitsAreMetric())
    End Sub

    <Fact>
    Public Sub TextKinds_AndUnknownUnits_AreRefused()
        Assert.True(cDisplayUnit.UnitsTypeIsText(cDisplayUnit.eType.YesNo))
        ' Text kinds such as MaterialName have no unit, so converting a number of that kind raises
        ' BadArgument.
        Dim ex = Assert.Throws(Of cException)(Function() cDisplayUnit.GetValueInDisplayUnits(1.0, cDisplayUnit.eType.MaterialName))
        Assert.Equal(cException.eType.BadArgument, ex.ErrorType)
        ' A length value outside the enum throws.
        Assert.Throws(Of cException)(Function() cDisplayUnit.LengthFactorUnitToDB(CType(99, cUnits.eLength)))
        ' A force of 0 throws too when setting the display defaults.
        Assert.Throws(Of cException)(Sub() cDisplayUnit.UpdateCurrentUnitsToDefaults(cDisplayUnit.eDefaultUnitsSetType.UserDefault, cUnits.eLength.m, CType(0, cUnits.eForce), cUnits.eTemperature.C))
    End Sub

    <Fact>
    Public Sub CheckNum_TakesNumbers_WholeNumbers_AndFeetInchUnlessPlainOnly()
        ' As the cases show, the second argument asks for whole numbers only and the third for
        ' plain numbers only; 12.5 passes when only the third is set.
        Assert.True(cDisplayUnit.CheckNum("12.5", False, True))
        Assert.False(cDisplayUnit.CheckNum("12a", False, False))
        ' Empty text is not a number.
        Assert.False(cDisplayUnit.CheckNum("", False, False))
        ' The whole-number flag refuses 12.5.
        Assert.False(cDisplayUnit.CheckNum("12.5", True, False))
        Assert.True(cDisplayUnit.CheckNum("12", True, True))
        ' Feet-inch text passes unless plain numbers only are asked for.
        Assert.True(cDisplayUnit.CheckNum("4'6""", False, False))
        Assert.False(cDisplayUnit.CheckNum("4'6""", False, True))
        ' 4 ft 6 in is 4 + 6/12 = 4.5.
        Assert.Equal(4.5, xMath.CDblX("4'6"""))
    End Sub
End Class
