Imports System.Globalization

''' <summary>
''' Display units: values are kept in the database units of the model (cModel.DatabaseUnits) and
''' shown in the present display units; eType tells which kind of quantity a value is.
''' </summary>
Partial Public Class cDisplayUnit

    ''' <summary>Kinds of values (several versions of the callers name the same kind differently).</summary>
    ''' <remarks>Some callers give a kind by its number (3 length, 12 and 22 lengths, 18 area per length,
    ''' 23 rotations, 33 force per length, 36 moment per length, 43 stresses, 44 strains); the others start at 200.</remarks>
    Public Enum eType
        NoUnit = 0
        ' no unit given (the callers' names for it)
        NONE = 0
        NULL_TYPE = 0
        [Global] = 0
        Unknown = 0
        UNDEFINED = 0
        NoType = 0
        Unitless = 1
        Force = 2
        Length = 3
        Distance = 3
        Temperature = 4
        Angle = 5
        ' kinds the callers give by number
        Fraction = 19
        Strain = 44
        AngleUnits = 23
        Displacement = 22
        ThickDim = 12
        RebarAPL_M2L1 = 18
        ForceF = 36
        ForcePerLengthfpL = 33
        StressS = 43
        ' text and choices
        GeneralText = 200
        Text
        [String]
        StringS
        Material
        MaterialName
        MATERIAL_TYPE
        AreaJointText
        YesNo
        DU_YesNo
        YesNo_CB
        bYesNo
        Bool
        [Boolean]
        TrueFalseTF
        ' plain numbers
        UNITLESS_RATIO
        NoDimensions
        None_
        NotApplicable
        NoConversion
        NoFormatSpecified
        Generic
        Number
        [Integer]
        GenNumber
        CountOrIncrement
        QUANTITY
        [Step]
        Percentage
        CoeffC
        LengthRel
        Time
        ' angles
        Deg_
        Degrees
        ' temperature
        TemperatureT
        ' length L
        LengthL
        LENGTH_DISPLAY
        DELTA_LENGTH
        Coordinates
        COORD_DISP_LOCAL
        AbsoluteDistL1
        Unit_Length
        eLength
        LenStationUnits
        LengthUnitsAll
        length_in_
        ' L2, L3, L4, L6
        LengthL2
        AreaM2
        RebarAR_M2
        LengthL3
        LengthL4
        MomentOfInertia
        LengthL6
        ' force F
        Unit_1N
        Weight
        PreStress
        ' moment F L
        MOMENT
        MomentM
        Force_Distance
        kip_ft_F
        kN_mm_C
        PartialStiffness__der_Angle
        ' F / L
        ForcePerLength
        Stiffness
        WeightPerLengthWPLV
        Mass
        ' F / L2
        Stress
        PressureF1
        SurfacePressureType
        WeightM2
        AxialSpringElasticPropertyPerLength
        ' F / L3
        DensityWeight
        DensityD1
        WithDensity
        Ks
        KsUnitM
        ModulusOfSubgradeReaction
        ks_pci
        AreaStiffness_der_Length
        kNm_M2
        ' F L s2
        MomentOfInertiaMass
    End Enum

    ''' <summary>Which unit set UpdateCurrentUnitsToDefaults applies.</summary>
    Public Enum eDefaultUnitsSetType
        ProgramDefault = 0
        UserDefault = 1
    End Enum

    Private Shared s_Current As New cUnits(cUnits.eLength.inch, cUnits.eForce.kip, cUnits.eTemperature.Fahrenheit)
    Private Shared s_DefaultsSet As eDefaultUnitsSetType = eDefaultUnitsSetType.ProgramDefault

    ''' <summary>The present display units.</summary>
    Friend Shared ReadOnly Property CurrentUnits As cUnits
        Get
            Return s_Current
        End Get
    End Property

    ''' <summary>The database units: those of the current model, else the display units.</summary>
    Friend Shared ReadOnly Property DatabaseUnits As cUnits
        Get
            Dim m = TryCast(xApplication.ObjectModel, cModel)
            If m IsNot Nothing Then Return m.DatabaseUnits
            Return s_Current
        End Get
    End Property

    ''' <summary>Makes the given units the present display units.</summary>
    Public Shared Sub UpdateCurrentUnitsToDefaults(ByVal setType As eDefaultUnitsSetType, ByVal length As cUnits.eLength, ByVal force As cUnits.eForce, ByVal temperature As cUnits.eTemperature)
        cUnits.Factor.Length(length) : cUnits.Factor.Force(force) : cUnits.Factor.Temperature(temperature) ' rejects unknown units
        s_DefaultsSet = setType
        s_Current = New cUnits(length, force, temperature)
    End Sub

    ' ---- dimensions of the kinds: force and length exponents, or text / angle / temperature ----
    Private Enum eDim
        Number
        Text
        Angle
        Temperature
        FL
    End Enum

    Private Shared Function Dimension(ByVal t As eType, ByRef f As Integer, ByRef l As Integer) As eDim
        f = 0 : l = 0
        Select Case t
            Case eType.GeneralText, eType.Text, eType.String, eType.StringS, eType.Material, eType.MaterialName, eType.MATERIAL_TYPE,
                 eType.AreaJointText, eType.YesNo, eType.DU_YesNo, eType.YesNo_CB, eType.bYesNo, eType.Bool, eType.Boolean, eType.TrueFalseTF
                Return eDim.Text
            Case eType.Angle, eType.AngleUnits, eType.Deg_, eType.Degrees
                Return eDim.Angle
            Case eType.Temperature, eType.TemperatureT
                Return eDim.Temperature
            Case eType.Length, eType.LengthL, eType.LENGTH_DISPLAY, eType.DELTA_LENGTH, eType.Coordinates, eType.COORD_DISP_LOCAL,
                 eType.Displacement, eType.ThickDim, eType.AbsoluteDistL1, eType.Unit_Length, eType.eLength, eType.LenStationUnits,
                 eType.LengthUnitsAll, eType.length_in_, eType.LengthL2
                l = 1
            Case eType.AreaM2, eType.RebarAR_M2 : l = 2
            Case eType.RebarAPL_M2L1 : l = 1
            Case eType.LengthL3 : l = 3
            Case eType.LengthL4, eType.MomentOfInertia : l = 4
            Case eType.LengthL6 : l = 6
            Case eType.Force, eType.ForceF, eType.Unit_1N, eType.Weight, eType.PreStress : f = 1
            Case eType.MOMENT, eType.MomentM, eType.Force_Distance, eType.kip_ft_F, eType.kN_mm_C, eType.PartialStiffness__der_Angle,
                 eType.MomentOfInertiaMass
                f = 1 : l = 1
            Case eType.ForcePerLength, eType.ForcePerLengthfpL, eType.Stiffness, eType.WeightPerLengthWPLV, eType.Mass : f = 1 : l = -1
            Case eType.Stress, eType.StressS, eType.PressureF1, eType.SurfacePressureType, eType.WeightM2, eType.AxialSpringElasticPropertyPerLength
                f = 1 : l = -2
            Case eType.DensityWeight, eType.DensityD1, eType.WithDensity, eType.Ks, eType.KsUnitM, eType.ModulusOfSubgradeReaction,
                 eType.ks_pci, eType.AreaStiffness_der_Length, eType.kNm_M2
                f = 1 : l = -3
            Case Else
                Return eDim.Number
        End Select
        Return eDim.FL
    End Function

    ''' <summary>True for the kinds that hold text or a choice, not a number.</summary>
    Public Shared Function UnitsTypeIsText(ByVal inType As eType) As Boolean
        Return Dimension(inType, 0, 0) = eDim.Text
    End Function

    ''' <summary>Multiplier from database units to display units for a kind.</summary>
    Private Shared Function DBToDisplayFactor(ByVal inType As eType) As Double
        Dim f, l As Integer
        Select Case Dimension(inType, f, l)
            Case eDim.FL
                Dim db = DatabaseUnits, cur = s_Current
                Return (cUnits.Factor.Force(db.Force) / cUnits.Factor.Force(cur.Force)) ^ f *
                       (cUnits.Factor.Length(db.Length) / cUnits.Factor.Length(cur.Length)) ^ l
            Case eDim.Text
                Throw New cException(cException.eType.BadArgument, "Unit type " & inType.ToString() & " holds text, not a number.")
            Case Else
                Return 1.0
        End Select
    End Function

    ''' <summary>A database value in the present display units (temperatures as absolute degrees).</summary>
    Public Shared Function GetValueInDisplayUnits(ByVal inVal As Double, ByVal inType As eType) As Double
        If Dimension(inType, 0, 0) = eDim.Temperature Then
            Return ConvertAbsTempUnits(inVal, DatabaseUnits.Temperature, s_Current.Temperature)
        End If
        Return inVal * DBToDisplayFactor(inType)
    End Function

    ''' <summary>A value given in the present display units, in database units.</summary>
    Public Shared Function SetValueFromDisplayUnits(ByVal inVal As Double, ByVal inType As eType) As Double
        If Dimension(inType, 0, 0) = eDim.Temperature Then
            Return ConvertAbsTempUnits(inVal, s_Current.Temperature, DatabaseUnits.Temperature)
        End If
        Return inVal / DBToDisplayFactor(inType)
    End Function

    ''' <summary>A database value as display text, with the unit name when showUnits is True.</summary>
    Public Shared Function GetDisplayValue(ByVal inVal As Double, ByVal inType As eType, Optional ByVal showUnits As Boolean = False) As String
        Dim s = GetValueInDisplayUnits(inVal, inType).ToString("G6", CultureInfo.CurrentCulture)
        If showUnits Then
            Dim n = Name(inType, False)
            If n <> "" Then s &= " " & n
        End If
        Return s
    End Function

    ''' <summary>The name of the present display unit of a kind, e.g. "kip/in2"; in brackets when inBrackets.</summary>
    Public Shared Function Name(ByVal inType As eType, ByVal inBrackets As Boolean) As String
        Dim f, l As Integer
        Dim s As String = ""
        Select Case Dimension(inType, f, l)
            Case eDim.Angle : s = "deg"
            Case eDim.Temperature : s = If(s_Current.Temperature = cUnits.eTemperature.Fahrenheit, "F", "C")
            Case eDim.FL
                Dim fName = ForceName(s_Current.Force), lName = LengthName(s_Current.Length)
                If f > 0 Then s = fName
                If l > 0 Then s &= If(s = "", "", "-") & lName & If(l > 1, CStr(l), "")
                If l < 0 Then s &= "/" & lName & If(l < -1, CStr(-l), "")
        End Select
        If inBrackets AndAlso s <> "" Then s = "(" & s & ")"
        Return s
    End Function

    Private Shared Function LengthName(ByVal u As cUnits.eLength) As String
        Select Case u
            Case cUnits.eLength.inch : Return "in"
            Case cUnits.eLength.Foot : Return "ft"
            Case cUnits.eLength.mm : Return "mm"
            Case cUnits.eLength.cm : Return "cm"
            Case Else : Return "m"
        End Select
    End Function

    Private Shared Function ForceName(ByVal u As cUnits.eForce) As String
        Select Case u
            Case cUnits.eForce.lb : Return "lb"
            Case cUnits.eForce.kip : Return "kip"
            Case cUnits.eForce.N : Return "N"
            Case cUnits.eForce.kN : Return "kN"
            Case cUnits.eForce.kgf : Return "kgf"
            Case Else : Return "tonf"
        End Select
    End Function

    ''' <summary>Multiplier that turns a length in the given unit into database units.</summary>
    Public Shared Function LengthFactorUnitToDB(ByVal unit As cUnits.eLength) As Double
        Return cUnits.Factor.Length(unit) / cUnits.Factor.Length(DatabaseUnits.Length)
    End Function

    ''' <summary>Multiplier that turns a force/length (e.g. a spring stiffness) into database units.</summary>
    Public Shared Function ForceOverLengthFactorUnitToDB(ByVal force As cUnits.eForce, ByVal length As cUnits.eLength) As Double
        Return cUnits.Factor.Force(force) / cUnits.Factor.Force(DatabaseUnits.Force) / LengthFactorUnitToDB(length)
    End Function

    ''' <summary>Multiplier that turns a weight density (force/length3) into database units.</summary>
    Public Shared Function DensityFactorUnitToDB(ByVal force As cUnits.eForce, ByVal length As cUnits.eLength) As Double
        Return cUnits.Factor.Force(force) / cUnits.Factor.Force(DatabaseUnits.Force) / LengthFactorUnitToDB(length) ^ 3
    End Function

    ''' <summary>An absolute temperature from one scale to another (e.g. 212 F to 100 C).</summary>
    Public Shared Function ConvertAbsTempUnits(ByVal inVal As Double, ByVal fromUnit As cUnits.eTemperature, ByVal toUnit As cUnits.eTemperature) As Double
        Dim celsius As Double
        Select Case fromUnit
            Case cUnits.eTemperature.Fahrenheit : celsius = (inVal - 32.0) * 5.0 / 9.0
            Case cUnits.eTemperature.C : celsius = inVal
            Case Else : Throw New cException(cException.eType.BadArgument, "Unknown temperature unit " & CInt(fromUnit) & ".")
        End Select
        Select Case toUnit
            Case cUnits.eTemperature.Fahrenheit : Return celsius * 9.0 / 5.0 + 32.0
            Case cUnits.eTemperature.C : Return celsius
            Case Else : Throw New cException(cException.eType.BadArgument, "Unknown temperature unit " & CInt(toUnit) & ".")
        End Select
    End Function

    ''' <summary>
    ''' True when the text is a value: a number (a whole number where mustBeWhole, as for counts),
    ''' or, unless plainNumberOnly, feet-inch text such as 5' or 4'6".
    ''' </summary>
    Public Shared Function CheckNum(ByVal inText As String, ByVal mustBeWhole As Boolean, ByVal plainNumberOnly As Boolean) As Boolean
        Dim s = If(inText, "").Trim()
        If s = "" Then Return False
        Dim d As Double
        If Double.TryParse(s, NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.CurrentCulture, d) Then
            Return Not mustBeWhole OrElse d = Math.Truncate(d)
        End If
        If plainNumberOnly Then Return False
        Return ParseFeetInch(s, d) AndAlso (Not mustBeWhole OrElse d = Math.Truncate(d))
    End Function

    ''' <summary>Reads feet-inch text (4'6", 4'-6, 4', 6") as feet.</summary>
    Friend Shared Function ParseFeetInch(ByVal s As String, ByRef feet As Double) As Boolean
        Dim m = Text.RegularExpressions.Regex.Match(s, "^\s*(?:(-?[0-9.]+)\s*')?\s*-?\s*(?:([0-9.]+)\s*""?)?\s*$")
        If Not m.Success OrElse (m.Groups(1).Value = "" AndAlso m.Groups(2).Value = "") Then Return False
        Dim ft As Double = 0, inch As Double = 0
        If m.Groups(1).Value <> "" AndAlso Not Double.TryParse(m.Groups(1).Value, NumberStyles.Float, CultureInfo.InvariantCulture, ft) Then Return False
        If m.Groups(2).Value <> "" AndAlso Not Double.TryParse(m.Groups(2).Value, NumberStyles.Float, CultureInfo.InvariantCulture, inch) Then Return False
        If m.Groups(1).Value = "" AndAlso Not s.Contains("""") Then Return False
        feet = ft + Math.Sign(If(ft = 0, 1, ft)) * inch / 12.0
        Return True
    End Function
End Class

Partial Public Class cDisplayUnit
    ' ---- one display unit: the units in which one kind of value is shown ----
    Private ReadOnly m_UnitType As eType
    Private ReadOnly m_Units As cUnits

    Friend Sub New(ByVal unitType As eType, ByVal units As cUnits)
        m_UnitType = unitType
        m_Units = New cUnits(units.Length, units.Force, units.Temperature)
    End Sub

    Public ReadOnly Property Length As cUnits.eLength
        Get
            Return m_Units.Length
        End Get
    End Property

    Public ReadOnly Property Force As cUnits.eForce
        Get
            Return m_Units.Force
        End Get
    End Property

    Public ReadOnly Property Temperature As cUnits.eTemperature
        Get
            Return m_Units.Temperature
        End Get
    End Property

    ''' <summary>True where values of this kind are lengths shown in feet (typed as feet and inches).</summary>
    Public ReadOnly Property LengthUnitSpecial As Boolean
        Get
            Dim f, l As Integer
            Return m_Units.Length = cUnits.eLength.Foot AndAlso Dimension(m_UnitType, f, l) = eDim.FL AndAlso f = 0 AndAlso l = 1
        End Get
    End Property

    ''' <summary>Multiplier from database units to these display units (for temperatures, of a difference).</summary>
    Public ReadOnly Property ConversionFactor As Double
        Get
            Select Case Dimension(m_UnitType, 0, 0)
                Case eDim.Text : Return 1.0
                Case eDim.Temperature : Return cUnits.Factor.Temperature(DatabaseUnits.Temperature) / cUnits.Factor.Temperature(m_Units.Temperature)
                Case Else : Return DBToDisplayFactor(m_UnitType)
            End Select
        End Get
    End Property
End Class
