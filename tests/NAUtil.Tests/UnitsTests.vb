Imports ZENLELIX.ZenvoTia

''' <summary>cWorkUnitsZENLELIX: the application's database and display units and conversions between them.</summary>
Public Class UnitsTests

    <Fact>
    Public Sub ConvertsBetweenDatabaseAndDisplayUnits()
        ' Initializing with mm, kN and C makes these the database units, which WorkUnits then
        ' reports as DBLengthUnit and DBForceUnit.
        xApp.InitializeApplication(New cUnits(cUnits.eLength.mm, cUnits.eForce.kN, cUnits.eTemperature.C))
        Dim wu As cWorkUnitsZENLELIX = xApp.WorkUnits
        Assert.Equal(eLengthUnitType.Millimeter, wu.DBLengthUnit)
        Assert.Equal(eForceUnitType.kN, wu.DBForceUnit)
        Assert.Equal(25.0, xApp.ApproxLFactor())
        Assert.Equal("mm", xApp.UnitLabel(cDisplayUnit.eType.Length))
        ' Shown in metres, a length of 2 m is 2000 mm in the database and back.
        xApp.PresentUnits = New cUnits(cUnits.eLength.m, cUnits.eForce.kN, cUnits.eTemperature.C)
        ' The factors are worked out again after PresentUnits changes, and the conversions below
        ' use them: with 1 m = 1000 mm, a displayed 2.0 is 2000.0 in the database.
        wu.CalculateUnitsFactors()
        Assert.Equal(2000.0, wu.ConvertFromDisplayToDB(2.0, eDataTypes.Length), 6)
        Assert.Equal(2.0, wu.ConvertFromDBToDisplay(2000.0, eDataTypes.Length), 6)
        Assert.Equal("m", wu.UnitLabel(eDataTypes.Length))
        ' Types without a conversion give 0.
        Assert.Equal(0.0, wu.ConvertFromUSToDB(5.0, eDataTypes.Angle))
    End Sub

    <Fact>
    Public Sub VolumesRotationsAndPowersOfLengthTakeTheirOwnUnits()
        xApp.InitializeApplication(New cUnits(cUnits.eLength.mm, cUnits.eForce.kN, cUnits.eTemperature.C))
        Dim wu As cWorkUnitsZENLELIX = xApp.WorkUnits
        wu.CalculateUnitsFactors()
        ' l is one US length unit in database units. Dividing by its powers checks that LPower3
        ' converts as l cubed, LPower4 as l to the fourth, and RebarDia as a plain length.
        Dim l As Double = wu.ConvertFromUSToDB(1.0, eDataTypes.Length)
        Assert.Equal(1.0, wu.ConvertFromUSToDB(1.0, eDataTypes.LPower3) / l ^ 3, 6)
        Assert.Equal(1.0, wu.ConvertFromUSToDB(1.0, eDataTypes.LPower4) / l ^ 4, 6)
        Assert.Equal(1.0, wu.ConvertFromUSToDB(1.0, eDataTypes.RebarDia) / l, 6)
        Assert.Equal(wu.UnitLabel(eDataTypes.Angle), wu.UnitLabel(eDataTypes.Rotation))
        Assert.Equal(wu.UnitLabel(eDataTypes.LPower3), wu.UnitLabel(eDataTypes.BOQVol))
    End Sub

    <Fact>
    Public Sub OldUnitIndexesMapBothWays()
        Dim wu As New cWorkUnitsZENLELIX
        Dim u As New cUnits
        ' Old index 6 gives metres and kN, and index 2 gives feet. GetOldUnitsIndex returns each
        ' index again, so the mapping runs both ways.
        wu.GetNewUnitsfromOld(u, 6)
        ' Length and Force are enums of different types, so both are boxed to compare them in one
        ' array.
        Assert.Equal({cUnits.eLength.m, cUnits.eForce.kN}, {CObj(u.Length), CObj(u.Force)}.Cast(Of Object).ToArray)
        Assert.Equal(6, wu.GetOldUnitsIndex(u))
        wu.GetNewUnitsfromOld(u, 2)
        Assert.Equal(cUnits.eLength.Foot, u.Length)
        Assert.Equal(2, wu.GetOldUnitsIndex(u))
    End Sub

End Class
