''' <summary>
''' Unit systems of the programs: length, force and temperature units and their sizes.
''' </summary>
Partial Public Class cUnits

    Public Enum eLength
        inch = 1
        inches = 1
        _in = 1
        Foot = 2
        feet = 2
        ft = 2
        mm = 3
        millimeter = 3
        cm = 4
        Centimeter = 4
        centimeters = 4
        m = 5
        Meter = 5
        meters = 5
    End Enum

    Public Enum eForce
        lb = 1
        Pounds = 1
        kip = 2
        Kips = 2
        N = 3
        Newton = 3
        Newtons = 3
        kN = 4
        Kilonewtons = 4
        kgf = 5
        Kilograms = 5
        tonf = 6
        Tons = 6
    End Enum

    Public Enum eTemperature
        Fahrenheit = 1
        C = 2
        Celcius = 2
        Celsius = 2
    End Enum

    ' one set of units
    Public Length As eLength = eLength.inch
    Public Force As eForce = eForce.kip
    Public Temperature As eTemperature = eTemperature.Fahrenheit

    Public Sub New()
    End Sub

    Public Sub New(ByVal inLength As eLength, ByVal inForce As eForce, ByVal inTemperature As eTemperature)
        Length = inLength
        Force = inForce
        Temperature = inTemperature
    End Sub

    ''' <summary>True for the SI length units (mm, cm, m).</summary>
    Friend ReadOnly Property IsMetric As Boolean
        Get
            Return Length = eLength.mm OrElse Length = eLength.cm OrElse Length = eLength.m
        End Get
    End Property

    ''' <summary>Sizes of the units in base units (metre, newton, kelvin step).</summary>
    Partial Public NotInheritable Class Factor

        ''' <summary>Metres in one unit.</summary>
        Public Shared Function Length(ByVal unit As eLength) As Double
            Select Case unit
                Case eLength.inch : Return 0.0254
                Case eLength.Foot : Return 0.3048
                Case eLength.mm : Return 0.001
                Case eLength.cm : Return 0.01
                Case eLength.m : Return 1.0
                Case Else : Throw New cException(cException.eType.BadArgument, "Unknown length unit " & CInt(unit) & ".")
            End Select
        End Function

        ''' <summary>Newtons in one unit.</summary>
        Public Shared Function Force(ByVal unit As eForce) As Double
            Select Case unit
                Case eForce.lb : Return 4.4482216152605
                Case eForce.kip : Return 4448.2216152605
                Case eForce.N : Return 1.0
                Case eForce.kN : Return 1000.0
                Case eForce.kgf : Return 9.80665
                Case eForce.tonf : Return 9806.65
                Case Else : Throw New cException(cException.eType.BadArgument, "Unknown force unit " & CInt(unit) & ".")
            End Select
        End Function

        ''' <summary>Kelvin in one degree of the unit (a temperature difference).</summary>
        Public Shared Function Temperature(ByVal unit As eTemperature) As Double
            Select Case unit
                Case eTemperature.Fahrenheit : Return 5.0 / 9.0
                Case eTemperature.C : Return 1.0
                Case Else : Throw New cException(cException.eType.BadArgument, "Unknown temperature unit " & CInt(unit) & ".")
            End Select
        End Function

        ''' <summary>
        ''' The standard template size in the given unit: 4 ft in US units (48 in, 4 ft) and
        ''' 1.2 m in SI units (1200 mm, 120 cm, 1.2 m).
        ''' </summary>
        Public Shared Function TemplateLengths(ByVal unit As eLength) As Double
            Select Case unit
                Case eLength.inch, eLength.Foot
                    Return 48.0 * Length(eLength.inch) / Length(unit)
                Case Else
                    Return 1.2 / Length(unit)
            End Select
        End Function
    End Class
End Class
