' Holds the unit tables and conversion factors used to move numbers between database, display and
' design-code units. The constructor fills three parallel 1-based tables describing sixteen legacy
' force-length combinations, and GetOldUnitsIndex and GetNewUnitsfromOld translate between those
' indices and cUnits settings. CalculateUnitsFactors reads the model's database units and the
' application's units and stores the AN* and ToDb* factors. ConvertFromDBToUS and
' ConvertFromUSToDB read those fields, so CalculateUnitsFactors has to run first. Formatting,
' labels and display conversions instead go through cDisplayUnit, after Get_eType maps an
' eDataTypes value to a display type.
Option Explicit On
Imports ZENLELIX.ZenvoTia


Namespace Common

    ''' <summary>
    ''' All state is held in instance fields, so each instance keeps its own tables and factors. The
    ''' factors stay zero until CalculateUnitsFactors is called on that instance.
    ''' </summary>
    Public Class cWorkUnitsZENLELIX

#Region " Enums, constants, properties, and variables "

#End Region

#Region " Declaration constants and variables "

        ''' <summary>
        ''' Serves both as the number of legacy combinations and as the upper bound of the arrays.
        ''' Because VB bounds are inclusive, each array has slots 0 to 16, and slot 0 is never
        ''' filled.
        ''' </summary>
        Friend Const MAXOLDUNITS As Short = 16

        ''' <summary>
        ''' Ratios from design-code units to database units, set by CalculateUnitsFactors: ANI for
        ''' length, ANF for force, ANP for force per length squared, and ANM for force times length.
        ''' </summary>
        Friend ANI As Double
        Friend ANP As Double
        Friend ANF As Double
        Friend ANM As Double

        ''' <summary>
        ''' Parallel tables that share one index from 1 to 16. For index k, OldUnitsNames(k) is the
        ''' combined label, and ForceUnitName(k) and LengthUnitName(k) are its two parts. For
        ''' example, k = 7 gives "Kgf-mm", "Kgf" and "mm".
        ''' </summary>
        Friend OldUnitsNames(MAXOLDUNITS) As String
        Friend ForceUnitName(MAXOLDUNITS) As String
        Friend LengthUnitName(MAXOLDUNITS) As String
        ''' <summary>
        ''' Filled from index 1 to 6 by InitializeTemplateLengths; slot 0 is not set.
        ''' </summary>
        Friend TemplateLengths(6) As Integer

        ''' <summary>
        ''' Fixed unit captions for quantities that are not scaled by length or force.
        ''' InitializeUnits assigns them, except DBTextField, which nothing in this class sets.
        ''' </summary>
        Friend DBUnitless As String
        Friend DBAngles As String
        Friend DBTextField As String
        Friend DBTextIn As String
        Friend DBFrequency As String
        Friend DBSec As String

        Friend GettingUnitsOnly As Boolean 'flag used when only wanting to get unit labels & factors

        ''' <summary>
        ''' Multipliers into database units, set by CalculateUnitsFactors. ConvertFromUSToDB
        ''' multiplies by them and ConvertFromDBToUS divides by them, so the two functions are
        ''' inverses for the types they share.
        ''' </summary>
        Friend ToDbL As Double
        Friend ToDbA As Double
        Friend ToDbF As Double
        Friend ToDbS As Double
        Friend ToDbM As Double

#End Region

#Region " Public Methods "

        ''' <summary>
        ''' Fills the name and template tables so that lookups work as soon as the object exists.
        ''' The conversion factors are not computed here; CalculateUnitsFactors has to be called
        ''' separately.
        ''' </summary>
        Public Sub New()

            'initialize things

            InitializeUnits()

            Call InitializeTemplateLengths()


        End Sub

        '###################################################   
        Friend Sub InitializeUnits()

            ' Each position fixes a legacy index. GetOldUnitsIndex, GetNewUnitsfromOld and the
            ' combo box order in SetUnitsBoxOld all depend on this numbering, so it must not be
            ' reordered.
            OldUnitsNames(1) = "lb-in"
            OldUnitsNames(2) = "lb-ft"
            OldUnitsNames(3) = "Kip-in"
            OldUnitsNames(4) = "Kip-ft"
            OldUnitsNames(5) = "KN-mm"
            OldUnitsNames(6) = "KN-m"
            OldUnitsNames(7) = "Kgf-mm"
            OldUnitsNames(8) = "Kgf-m"
            OldUnitsNames(9) = "N-mm"
            OldUnitsNames(10) = "N-m"
            OldUnitsNames(11) = "Ton-mm"
            OldUnitsNames(12) = "Ton-m"
            OldUnitsNames(13) = "KN-cm"
            OldUnitsNames(14) = "Kgf-cm"
            OldUnitsNames(15) = "N-cm"
            OldUnitsNames(16) = "Ton-cm"

            ' Must stay aligned with OldUnitsNames. Pairs with the same force, such as 1 and 2 or
            ' 5, 6 and 13, differ only in length.
            ForceUnitName(1) = "LB"
            ForceUnitName(2) = "LB"
            ForceUnitName(3) = "Kip"
            ForceUnitName(4) = "Kip"
            ForceUnitName(5) = "KN"
            ForceUnitName(6) = "KN"
            ForceUnitName(7) = "Kgf"
            ForceUnitName(8) = "Kgf"
            ForceUnitName(9) = "N"
            ForceUnitName(10) = "N"
            ForceUnitName(11) = "Ton"
            ForceUnitName(12) = "Ton"
            ForceUnitName(13) = "KN"
            ForceUnitName(14) = "Kgf"
            ForceUnitName(15) = "N"
            ForceUnitName(16) = "Ton"

            ' Indices 13 to 16 are the centimetre combinations, added after the mm and m pairs
            ' rather than next to them.
            LengthUnitName(1) = "IN"
            LengthUnitName(2) = "FT"
            LengthUnitName(3) = "IN"
            LengthUnitName(4) = "FT"
            LengthUnitName(5) = "mm"
            LengthUnitName(6) = "m"
            LengthUnitName(7) = "mm"
            LengthUnitName(8) = "m"
            LengthUnitName(9) = "mm"
            LengthUnitName(10) = "m"
            LengthUnitName(11) = "mm"
            LengthUnitName(12) = "m"
            LengthUnitName(13) = "cm"
            LengthUnitName(14) = "cm"
            LengthUnitName(15) = "cm"
            LengthUnitName(16) = "cm"

            DBUnitless = "Unitless"
            DBAngles = "Degrees"
            DBTextIn = "Text"
            DBFrequency = "Cyc/sec"
            DBSec = "Sec"

            ' Keeps the template table filled whenever InitializeUnits is called on its own,
            ' without the constructor.
            InitializeTemplateLengths()

        End Sub

        ''' <summary>
        ''' Each call overwrites slots 1 to 6 with the same constants, so calling it more than once
        ''' gives the same result.
        ''' </summary>
        Friend Sub InitializeTemplateLengths()
            TemplateLengths(1) = 48 '4 ft = 48 inches
            TemplateLengths(2) = 4
            TemplateLengths(3) = 1000000 '1000 meters = 1000000 mm
            TemplateLengths(4) = 1000
            TemplateLengths(5) = 100
            TemplateLengths(6) = 1
        End Sub
        '###################################################   
        Public Sub CalculateUnitsFactors()
            ' In standalone mode, the present units are first reset to the user defaults, so the
            ' factors below reflect those defaults.
            If xApp.Standalone Then
                cDisplayUnit.UpdateCurrentUnitsToDefaults(cDisplayUnit.eDefaultUnitsSetType.UserDefault, xApp.PresentUnits.Length, xApp.PresentUnits.Force, xApp.PresentUnits.Temperature)
            End If

            ' ANI is the design-code length factor divided by the database length factor. With
            ' hypothetical factors of 2 and 1 it is 2.
            ANI = cUnits.Factor.Length(xApp.DesignCodeUnits.Length) / cUnits.Factor.Length(CType(xApp.ObjectModel, cModel).DatabaseUnits.Length)
            ' ANP starts as the force ratio and is then divided by ANI squared, which makes it a
            ' force-per-area ratio. With a force ratio of 1 and ANI = 2, ANP = 0.25 and ANM = ANF
            ' × ANI = 2.
            ANP = cUnits.Factor.Force(xApp.DesignCodeUnits.Force) / cUnits.Factor.Force(CType(xApp.ObjectModel, cModel).DatabaseUnits.Force)
            ANP = ANP / (ANI * ANI)
            ANF = cUnits.Factor.Force(xApp.DesignCodeUnits.Force) / cUnits.Factor.Force(CType(xApp.ObjectModel, cModel).DatabaseUnits.Force)
            ANM = ANF * ANI

            ' These factors describe the database units only. Every ToDb* field below is derived
            ' from them, so they do not depend on the display or design units.
            Dim TempFactL As Double = cUnits.Factor.Length(CType(xApp.ObjectModel, cModel).DatabaseUnits.Length)
            Dim TempFactF As Double = cUnits.Factor.Force(CType(xApp.ObjectModel, cModel).DatabaseUnits.Force)
            Dim TempFactT As Double = cUnits.Factor.Temperature(CType(xApp.ObjectModel, cModel).DatabaseUnits.Temperature)

            Call cUnits.Factor.TemplateLengths(CType(xApp.ObjectModel, cModel).DatabaseUnits.Length)

            ToDbL = TempFactL             'Length from all units to db units
            ToDbA = TempFactL * TempFactL 'Areas from all units to db units    
            ' The force multiplier includes a fixed factor of 1000, and stress and moment inherit
            ' it. Example: with TempFactL = 0.5 and TempFactF = 2, ToDbL = 0.5, ToDbA = 0.25,
            ' ToDbF = 2000, ToDbS = 2000 / 0.25 = 8000 and ToDbM = 2000 × 0.5 = 1000.
            ToDbF = TempFactF * 1000      'Force from all units to db units
            ToDbS = ToDbF / (TempFactL * TempFactL) 'Stress from all units to db units
            ToDbM = ToDbF * TempFactL  'Moments from all units to db units
        End Sub
        '###################################################   
        Public Sub SetUnitsBoxOld(ByRef UnitsBox As ComboBox)
            Dim i As Integer

            'Set/Update the box with the units
            UnitsBox.Items.Clear()
            For i = 1 To MAXOLDUNITS
                UnitsBox.Items.Add(OldUnitsNames(i))
            Next i

            ' With present units of millimetres and kgf, GetOldUnitsIndex returns 7 and item 6,
            ' "Kgf-mm", is selected.
            UnitsBox.SelectedIndex = GetOldUnitsIndex(xApp.PresentUnits) - 1

        End Sub

        ''' <summary>
        ''' Chooses the legacy index from the length first and the force second. Any force that is
        ''' not tested falls into the branch's last case. For example, inches with kN give 3
        ''' (Kip-in), and millimetres with kip give 5 (KN-mm). A length outside the five tested ones
        ''' keeps the starting value of 1.
        ''' </summary>
        Public Function GetOldUnitsIndex(ByRef CurrentUnits As cUnits) As Integer

            ' Default result, returned when the length matches none of the branches below.
            GetOldUnitsIndex = 1

            If CurrentUnits.Length = cUnits.eLength.inch Then       'lb-in  
                If CurrentUnits.Force = cUnits.eForce.lb Then       'lb-in  
                    GetOldUnitsIndex = 1
                Else
                    GetOldUnitsIndex = 3
                End If
            ElseIf CurrentUnits.Length = cUnits.eLength.foot Then   'lb-ft  
                If CurrentUnits.Force = cUnits.eForce.lb Then       'lb-ft  
                    GetOldUnitsIndex = 2
                Else
                    GetOldUnitsIndex = 4
                End If
            ElseIf CurrentUnits.Length = cUnits.eLength.millimeter Then  'mm-n  
                If CurrentUnits.Force = cUnits.eForce.Newton Then        'mm-N  
                    GetOldUnitsIndex = 9
                ElseIf CurrentUnits.Force = cUnits.eForce.kgf Then       'mm-Kgf 
                    GetOldUnitsIndex = 7
                ElseIf CurrentUnits.Force = cUnits.eForce.tonf Then      'mm-Ton 
                    GetOldUnitsIndex = 11
                Else
                    GetOldUnitsIndex = 5
                End If
            ElseIf CurrentUnits.Length = cUnits.eLength.Meter Then      'm-n  
                If CurrentUnits.Force = cUnits.eForce.Newton Then        'm-N  
                    GetOldUnitsIndex = 10
                ElseIf CurrentUnits.Force = cUnits.eForce.kgf Then       'm-Kgf 
                    GetOldUnitsIndex = 8
                ElseIf CurrentUnits.Force = cUnits.eForce.tonf Then      'm-Ton 
                    GetOldUnitsIndex = 12
                Else
                    GetOldUnitsIndex = 6
                End If
            ElseIf CurrentUnits.Length = cUnits.eLength.Centimeter Then      'cm-n  
                If CurrentUnits.Force = cUnits.eForce.Newton Then        'cm-N  
                    GetOldUnitsIndex = 15
                ElseIf CurrentUnits.Force = cUnits.eForce.kgf Then       'cm-Kgf 
                    GetOldUnitsIndex = 14
                ElseIf CurrentUnits.Force = cUnits.eForce.tonf Then      'cm-Ton 
                    GetOldUnitsIndex = 16
                Else
                    GetOldUnitsIndex = 13
                End If
            End If

        End Function
        ' #########################################################################
        Public Sub GetNewUnitsfromOld(ByRef CurrentUnits As cUnits, ByVal oldunits As Long)

            ' Performs the reverse of GetOldUnitsIndex and also sets temperature: Fahrenheit for
            ' the imperial indices 1 to 4, and Celsius for all others. An index outside 1 to 16
            ' matches no case and leaves CurrentUnits unchanged.
            With CurrentUnits
                Select Case oldunits
                    Case 1
                        .Length = cUnits.eLength.inch
                        .Force = cUnits.eForce.lb
                        .Temperature = cUnits.eTemperature.Fahrenheit
                    Case 2
                        .Length = cUnits.eLength.foot
                        .Force = cUnits.eForce.lb
                        .Temperature = cUnits.eTemperature.Fahrenheit
                    Case 3
                        .Length = cUnits.eLength.inch
                        .Force = cUnits.eForce.kip
                        .Temperature = cUnits.eTemperature.Fahrenheit
                    Case 4
                        .Length = cUnits.eLength.foot
                        .Force = cUnits.eForce.kip
                        .Temperature = cUnits.eTemperature.Fahrenheit
                    Case 5
                        .Length = cUnits.eLength.millimeter
                        .Force = cUnits.eForce.kN
                        .Temperature = cUnits.eTemperature.Celcius
                    Case 7
                        .Length = cUnits.eLength.millimeter
                        .Force = cUnits.eForce.kgf
                        .Temperature = cUnits.eTemperature.Celcius
                    Case 9
                        .Length = cUnits.eLength.millimeter
                        .Force = cUnits.eForce.Newton
                        .Temperature = cUnits.eTemperature.Celcius
                    Case 11
                        .Length = cUnits.eLength.millimeter
                        .Force = cUnits.eForce.tonf
                        .Temperature = cUnits.eTemperature.Celcius
                    Case 6
                        .Length = cUnits.eLength.Meter
                        .Force = cUnits.eForce.kN
                        .Temperature = cUnits.eTemperature.Celcius
                    Case 8
                        .Length = cUnits.eLength.Meter
                        .Force = cUnits.eForce.kgf
                        .Temperature = cUnits.eTemperature.Celcius
                    Case 10
                        .Length = cUnits.eLength.Meter
                        .Force = cUnits.eForce.Newton
                        .Temperature = cUnits.eTemperature.Celcius
                    Case 12
                        .Length = cUnits.eLength.Meter
                        .Force = cUnits.eForce.tonf
                        .Temperature = cUnits.eTemperature.Celcius
                    Case 13
                        .Length = cUnits.eLength.Centimeter
                        .Force = cUnits.eForce.kN
                        .Temperature = cUnits.eTemperature.Celcius
                    Case 14
                        .Length = cUnits.eLength.Centimeter
                        .Force = cUnits.eForce.kgf
                        .Temperature = cUnits.eTemperature.Celcius
                    Case 15
                        .Length = cUnits.eLength.Centimeter
                        .Force = cUnits.eForce.Newton
                        .Temperature = cUnits.eTemperature.Celcius
                    Case 16
                        .Length = cUnits.eLength.Centimeter
                        .Force = cUnits.eForce.tonf
                        .Temperature = cUnits.eTemperature.Celcius
                End Select
            End With

        End Sub

        '##################################################################################################   
        Public Overridable Function ConvertUnitAndFormatNumber(ByVal inVal As Double, ByVal inItemType As cDisplayUnit.eType) As String
            ' A type value of 0 skips cDisplayUnit and uses the plain "0.####" format, which shows
            ' up to four decimals and no units.
            If inItemType = 0 Then
                Return FormatGenNumber(inVal)
            Else
                Return cDisplayUnit.GetDisplayValue(inVal, inItemType)
            End If
        End Function
        ''' <summary>
        ''' Same rule as the overload above, but the eDataTypes value is first mapped through
        ''' Get_eType before display.
        ''' </summary>
        Public Overridable Function ConvertUnitAndFormatNumber(ByVal inVal As Double, ByVal inItemType As eDataTypes) As String
            If inItemType = 0 Then
                Return FormatGenNumber(inVal)
            Else
                Return cDisplayUnit.GetDisplayValue(inVal, Get_eType(inItemType))
            End If
        End Function
        ''' <summary>
        ''' Unlike the other overloads, this one has no zero check. Every type, including 0, goes
        ''' straight to cDisplayUnit with the units flag.
        ''' </summary>
        Public Overridable Function ConvertUnitAndFormatNumber(ByVal inVal As Double, ByVal inItemType As cDisplayUnit.eType, ByVal inShowUnits As Boolean) As String
            Return cDisplayUnit.GetDisplayValue(inVal, inItemType, inShowUnits)
        End Function
        Public Overridable Function ConvertUnitAndFormatNumber(ByVal inVal As Double, ByVal inItemType As eDataTypes, ByVal inShowUnits As Boolean) As String
            If inItemType = 0 Then
                Return FormatGenNumber(inVal)
            Else
                Return cDisplayUnit.GetDisplayValue(inVal, Get_eType(inItemType), inShowUnits)
            End If
        End Function
        ''' <summary>
        ''' Same behaviour as the two-argument eDataTypes overload of ConvertUnitAndFormatNumber.
        ''' </summary>
        Public Overridable Function ConvUnitAndFormat(ByVal inVal As Double, ByVal inItemType As eDataTypes) As String
            If inItemType = 0 Then
                Return FormatGenNumber(inVal)
            Else
                Return cDisplayUnit.GetDisplayValue(inVal, Get_eType(inItemType))
            End If
        End Function
        Public Overridable Function FormatValue(ByVal inVal As Double, ByVal inItemType As eDataTypes) As String
            If inItemType = 0 Then
                Return FormatGenNumber(inVal)
            Else
                Return cDisplayUnit.GetDisplayValue(inVal, Get_eType(inItemType))
            End If
        End Function
        ''' <summary>
        ''' Rounds to at most four decimals and drops trailing zeros. For example, 3.14159 gives
        ''' "3.1416" and 2.0 gives "2". The digits and separator follow the current culture.
        ''' </summary>
        Private Function FormatGenNumber(ByVal inVal As Double) As String
            Return inVal.ToString("0.####")
        End Function
        ''' <summary>
        ''' Returns an empty string here. Because it is Overridable, a derived class can supply real
        ''' scale text.
        ''' </summary>
        Public Overridable Function FormatDrawingScale(ByVal inScaleFact As Double) As String
            Return ""
        End Function
        ''' <summary>
        ''' Formats the value 1 with units and keeps the text after the single space. For example,
        ''' "1 kip-ft" gives "kip-ft". A result without units, or with more than one space, gives
        ''' "". Any exception, including one raised when the display text is Nothing, is caught and
        ''' also gives "".
        ''' </summary>
        Public Overridable Function UnitLabel(ByVal inItemType As cDisplayUnit.eType) As String
            Dim valueWithUnit As String = cDisplayUnit.GetDisplayValue(1, inItemType, True)
            Dim xArr() As String
            Try
                xArr = valueWithUnit.Split(" ".ToCharArray)
                If xArr.Count = 2 Then
                    Return xArr(1)
                End If
            Catch ex As Exception
                'Exception Ignored
            End Try
            Return ""
        End Function
        ''' <summary>
        ''' Maps the eDataTypes value through Get_eType and then applies the same split rule as the
        ''' overload above.
        ''' </summary>
        Public Overridable Function UnitLabel(ByVal inItemType As eDataTypes) As String
            Dim valueWithUnit As String = cDisplayUnit.GetDisplayValue(1, Get_eType(inItemType), True)
            Dim xArr() As String
            Try
                xArr = valueWithUnit.Split(" ".ToCharArray)
                If xArr.Count = 2 Then
                    Return xArr(1)
                End If
            Catch ex As Exception
                'Exception Ignored
            End Try
            Return ""
        End Function
        ''' <summary>
        ''' The parentheses are added even when the label is empty, which then yields "()".
        ''' </summary>
        Public Overridable Function UnitLabel(ByVal inItemType As eDataTypes, ByVal inShowParenthesis As Boolean) As String
            If inShowParenthesis Then
                Return "(" & UnitLabel(inItemType) & ")"
            Else
                Return UnitLabel(inItemType)
            End If
        End Function
        ''' <summary>
        ''' Maps the model's database length to eLengthUnitType. Any length outside the five cases
        ''' is reported as Inch.
        ''' </summary>
        Public ReadOnly Property DBLengthUnit() As eLengthUnitType
            Get
                Select Case CType(xApp.ObjectModel, cModel).DatabaseUnits.Length
                    Case cUnits.eLength.Centimeter
                        Return eLengthUnitType.Centimeter
                    Case cUnits.eLength.foot
                        Return eLengthUnitType.Foot
                    Case cUnits.eLength.inch
                        Return eLengthUnitType.Inch
                    Case cUnits.eLength.Meter
                        Return eLengthUnitType.Meter
                    Case cUnits.eLength.millimeter
                        Return eLengthUnitType.Millimeter
                End Select
                Return eLengthUnitType.Inch
            End Get
        End Property
        ''' <summary>
        ''' Maps the model's database force to eForceUnitType, one case per force unit.
        ''' </summary>
        Public ReadOnly Property DBForceUnit() As eForceUnitType
            Get
                Select Case CType(xApp.ObjectModel, cModel).DatabaseUnits.Force
                    Case cUnits.eForce.kgf
                        Return eForceUnitType.kgf
                    Case cUnits.eForce.kip
                        Return eForceUnitType.kip
                    Case cUnits.eForce.kN
                        Return eForceUnitType.kN
                    Case cUnits.eForce.lb
                        Return eForceUnitType.lb
                    Case cUnits.eForce.Newton
                        Return eForceUnitType.N
                    Case cUnits.eForce.tonf
                        Return eForceUnitType.tonf
                End Select
            End Get
        End Property
        ''' <summary>
        ''' Same mapping as DBLengthUnit, but it reads the application's present units. It also
        ''' falls back to Inch.
        ''' </summary>
        Public ReadOnly Property DiplayLengthUnit() As eLengthUnitType
            Get
                Select Case xApp.PresentUnits.Length
                    Case cUnits.eLength.Centimeter
                        Return eLengthUnitType.Centimeter
                    Case cUnits.eLength.foot
                        Return eLengthUnitType.Foot
                    Case cUnits.eLength.inch
                        Return eLengthUnitType.Inch
                    Case cUnits.eLength.Meter
                        Return eLengthUnitType.Meter
                    Case cUnits.eLength.millimeter
                        Return eLengthUnitType.Millimeter
                End Select
                Return eLengthUnitType.Inch
            End Get
        End Property

#End Region

#Region " Non-Public Methods "

        ''' <summary>
        ''' Any eDataTypes value that is not listed, such as ForcePerBolt or StressByLength, keeps
        ''' the initial GenNumber. Several data types share one display type. For example, Length,
        ''' RebarDia, RebarSpacing, XSSize and BOQLength all map to LengthL2.
        ''' </summary>
        Private Function Get_eType(ByVal inType As eDataTypes) As cDisplayUnit.eType
            Get_eType = cDisplayUnit.eType.GenNumber
            Select Case inType
                Case eDataTypes.Angle
                    Get_eType = cDisplayUnit.eType.Angle
                Case eDataTypes.Area
                    Get_eType = cDisplayUnit.eType.AreaM2
                Case eDataTypes.BOQArea
                    Get_eType = cDisplayUnit.eType.AreaM2
                Case eDataTypes.BOQLength
                    Get_eType = cDisplayUnit.eType.LengthL2
                Case eDataTypes.BOQVol
                    Get_eType = cDisplayUnit.eType.LengthL3
                Case eDataTypes.BOQWeight
                    Get_eType = cDisplayUnit.eType.WeightM2
                Case eDataTypes.BOQWPerL
                    Get_eType = cDisplayUnit.eType.WeightPerLengthWPLV
                Case eDataTypes.BOQWPerV
                    Get_eType = cDisplayUnit.eType.WeightPerLengthWPLV
                Case eDataTypes.Coordinates
                    Get_eType = cDisplayUnit.eType.AbsoluteDistL1
                Case eDataTypes.Density
                    Get_eType = cDisplayUnit.eType.DensityD1
                Case eDataTypes.DrawingScale
                    Get_eType = cDisplayUnit.eType.GenNumber
                Case eDataTypes.Force
                    Get_eType = cDisplayUnit.eType.ForceF
                Case eDataTypes.ForceArea
                    Get_eType = cDisplayUnit.eType.PressureF1
                Case eDataTypes.ForceVolume
                    Get_eType = cDisplayUnit.eType.WeightPerLengthWPLV
                Case eDataTypes.GenString
                    Get_eType = cDisplayUnit.eType.StringS
                Case eDataTypes.GenNumber
                    Get_eType = cDisplayUnit.eType.GenNumber
                Case eDataTypes.AbsoluteDist
                    Get_eType = cDisplayUnit.eType.AbsoluteDistL1
                Case eDataTypes.Length
                    Get_eType = cDisplayUnit.eType.LengthL2
                Case eDataTypes.LPower3
                    Get_eType = cDisplayUnit.eType.LengthL3
                Case eDataTypes.LPower4
                    Get_eType = cDisplayUnit.eType.LengthL4
                Case eDataTypes.LPower6
                    Get_eType = cDisplayUnit.eType.LengthL6
                Case eDataTypes.Moment
                    Get_eType = cDisplayUnit.eType.MomentM
                Case eDataTypes.MouseCord
                    Get_eType = cDisplayUnit.eType.GenNumber
                Case eDataTypes.Percentage
                    Get_eType = cDisplayUnit.eType.Percentage
                Case eDataTypes.RebarArea
                    Get_eType = cDisplayUnit.eType.RebarAR_M2
                Case eDataTypes.RebarAreaPerL
                    Get_eType = cDisplayUnit.eType.RebarAPL_M2L1
                Case eDataTypes.RebarDia
                    Get_eType = cDisplayUnit.eType.LengthL2
                Case eDataTypes.RebarSpacing
                    Get_eType = cDisplayUnit.eType.LengthL2
                Case eDataTypes.Rotation
                    Get_eType = cDisplayUnit.eType.Angle
                Case eDataTypes.Strain
                    Get_eType = cDisplayUnit.eType.GenNumber
                Case eDataTypes.Stress
                    Get_eType = cDisplayUnit.eType.StressS
                Case eDataTypes.Temperature
                    Get_eType = cDisplayUnit.eType.TemperatureT
                Case eDataTypes.TrueFalse
                    Get_eType = cDisplayUnit.eType.TrueFalseTF
                Case eDataTypes.XSSize
                    Get_eType = cDisplayUnit.eType.LengthL2
                Case eDataTypes.YesNo
                    Get_eType = cDisplayUnit.eType.TrueFalseTF
            End Select
        End Function

#End Region

#Region " Function to convert units to different units "

        ''' <summary>
        ''' Temperature is handled as an absolute scale and not by a factor. If the current label is
        ''' exactly "F", the value is converted from Fahrenheit to Celsius; any other label returns
        ''' it unchanged.
        ''' </summary>
        Public Function ConvertFromDisplayToDB(ByRef inVal As Double, ByVal inType As cDisplayUnit.eType) As Double
            If inType = cDisplayUnit.eType.TemperatureT Then
                If UnitLabel(inType) = "F" Then
                    Return cDisplayUnit.ConvertAbsTempUnits(inVal, cUnits.eTemperature.Fahrenheit, cUnits.eTemperature.Celcius)
                Else
                    Return inVal
                End If
            Else
                ' Asks cDisplayUnit how one database unit appears on screen and divides by that
                ' factor. For example, if 1 displays as 12, an input of 24 returns 2. inVal is
                ' passed ByRef but is not modified.
                Dim TempFact As Double = cDisplayUnit.GetValueInDisplayUnits(1, inType)
                Return (inVal / TempFact)
            End If
        End Function
        ''' <summary>
        ''' This overload maps the type and hands it to the overload above, so temperature takes
        ''' the same branch there.
        ''' </summary>
        Public Function ConvertFromDisplayToDB(ByRef inVal As Double, ByVal inType As eDataTypes) As Double
            Return ConvertFromDisplayToDB(inVal, Get_eType(inType))
        End Function
        ''' <summary>
        ''' Leaves the scaling to cDisplayUnit, with no temperature branch here, unlike
        ''' ConvertFromDisplayToDB.
        ''' </summary>
        Public Function ConvertFromDBToDisplay(ByRef inVal As Double, ByVal inType As cDisplayUnit.eType) As Double
            Return cDisplayUnit.GetValueInDisplayUnits(inVal, inType)
        End Function
        ''' <summary>
        ''' Maps the type through Get_eType first. Unlisted types therefore reach cDisplayUnit as
        ''' GenNumber.
        ''' </summary>
        Public Function ConvertFromDBToDisplay(ByRef inVal As Double, ByVal inType As eDataTypes) As Double
            Return cDisplayUnit.GetValueInDisplayUnits(inVal, Get_eType(inType))
        End Function
        ''' <summary>
        ''' Divides by the ToDb factors, so CalculateUnitsFactors must have run; otherwise the
        ''' divisor is 0 and the Double result is infinite or NaN. LPower3 divides by ToDbA × ToDbL
        ''' (length cubed), and LPower4 by ToDbA squared (length to the fourth). With ToDbL = 0.5,
        ''' an LPower3 value of 0.125 returns 1.
        ''' </summary>
        Public Function ConvertFromDBToUS(ByRef inVal As Double, ByVal inType As eDataTypes) As Double
            Select Case inType

                Case eDataTypes.Area
                    Return inVal / ToDbA
                Case eDataTypes.Force
                    Return inVal / ToDbF
                Case eDataTypes.Length
                    Return inVal / ToDbL
                Case eDataTypes.LPower3
                    Return inVal / (ToDbA * ToDbL)
                Case eDataTypes.LPower4
                    Return inVal / (ToDbA * ToDbA)
                Case eDataTypes.Moment
                    Return inVal / ToDbM
                Case eDataTypes.RebarArea
                    Return inVal / ToDbA
                Case eDataTypes.RebarSpacing
                    Return inVal / ToDbL
                Case eDataTypes.Stress
                    Return inVal / ToDbS
            End Select
            ' Every type without a case here, including Coordinates and Angle, returns 0 rather
            ' than its input.
            Return 0
        End Function
        ''' <summary>
        ''' The first group multiplies by the same factors that ConvertFromDBToUS divides by, so a
        ''' round trip returns the input. The second group, Coordinates through XSSize, scales by
        ''' ToDbL only and has no matching case in ConvertFromDBToUS.
        ''' </summary>
        Public Function ConvertFromUSToDB(ByRef inVal As Double, ByVal inType As eDataTypes) As Double
            Select Case inType

                Case eDataTypes.Area
                    Return inVal * ToDbA
                Case eDataTypes.Force
                    Return inVal * ToDbF
                Case eDataTypes.Length
                    Return inVal * ToDbL
                Case eDataTypes.LPower3
                    Return inVal * (ToDbA * ToDbL)
                Case eDataTypes.LPower4
                    Return inVal * (ToDbA * ToDbA)
                Case eDataTypes.Moment
                    Return inVal * ToDbM
                Case eDataTypes.RebarArea
                    Return inVal * ToDbA
                Case eDataTypes.RebarSpacing
                    Return inVal * ToDbL
                Case eDataTypes.Stress
                    Return inVal * ToDbS

                Case eDataTypes.Coordinates
                    Return inVal * ToDbL
                Case eDataTypes.RebarAreaPerL
                    Return inVal * ToDbL
                Case eDataTypes.RebarDia
                    Return inVal * ToDbL
                Case eDataTypes.XSSize
                    Return inVal * ToDbL

                ' These cases have no body. Each of them, and any type not listed, skips to the
                ' final statement and returns 0.
                Case eDataTypes.AbsoluteDist
                Case eDataTypes.ForceArea
                Case eDataTypes.ForceVolume
                Case eDataTypes.ForcePerBolt
                Case eDataTypes.StressByLength
                Case eDataTypes.Angle
                Case eDataTypes.Density
                Case eDataTypes.Temperature
                Case eDataTypes.DrawingScale
                Case eDataTypes.MouseCord
            End Select
            Return 0
        End Function

#End Region

    End Class


End Namespace
