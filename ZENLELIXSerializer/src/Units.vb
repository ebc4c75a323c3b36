Namespace Units

    ''' <summary>
    ''' Length units of a unit set.
    ''' </summary>
    Public Enum eLength
        m = 1
    End Enum

    ''' <summary>
    ''' Force units of a unit set.
    ''' </summary>
    Public Enum eForce
        kN = 1
    End Enum

    ''' <summary>
    ''' Temperature units of a unit set.
    ''' </summary>
    Public Enum eTemperature
        C = 1
    End Enum

    ''' <summary>
    ''' The physical quantity of a stored value, which decides how it converts between unit sets.
    ''' Values that name no member here (such as 148) are taken as unitless.
    ''' </summary>
    Public Enum eDisplayUnitType
        NORMALIZED = 0
        Acceleration = 9
    End Enum

    ''' <summary>
    ''' One set of length, force and temperature units.
    ''' </summary>
    Public Class cUnitSet
        Public ReadOnly Length As eLength
        Public ReadOnly Force As eForce
        Public ReadOnly Temperature As eTemperature

        Public Sub New(ByVal length As eLength, ByVal force As eForce, ByVal temperature As eTemperature)
            Me.Length = length
            Me.Force = force
            Me.Temperature = temperature
        End Sub

        ''' <summary>
        ''' Metres in one length unit of this set.
        ''' </summary>
        Private Function MetresPerLength() As Double
            Select Case Length
                Case eLength.m : Return 1.0
                Case Else : Throw New ArgumentOutOfRangeException("Length")
            End Select
        End Function

        ''' <summary>
        ''' The factor that turns a value of the given type in this set into the same value in the
        ''' other set.
        ''' </summary>
        Public Function FactorTo(ByVal target As cUnitSet, ByVal unitType As eDisplayUnitType) As Double
            Select Case unitType
                Case eDisplayUnitType.Acceleration
                    Return MetresPerLength() / target.MetresPerLength()
                Case Else
                    Return 1.0
            End Select
        End Function
    End Class

    ''' <summary>
    ''' Holds the unit set that a program works in.
    ''' </summary>
    Public Class cUnitsController
        Private ReadOnly _BaseUnitSet As cUnitSet

        Public Sub New(ByVal length As eLength, ByVal force As eForce, ByVal temperature As eTemperature)
            _BaseUnitSet = New cUnitSet(length, force, temperature)
        End Sub

        Public ReadOnly Property BaseUnitSet As cUnitSet
            Get
                Return _BaseUnitSet
            End Get
        End Property
    End Class

End Namespace
