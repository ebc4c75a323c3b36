' Members of ZENLELIX.ZenvoTia that only the dialogs of 017_SAP2000UI use.

''' <summary>
''' The kind of unit a property's value is given in (length, rotation, or none).
''' </summary>
Public Enum eUnitType
    None = 0
    Length = 1
    Rotational = 2
End Enum

''' <summary>
''' Names the kind of unit of a property's value.
''' </summary>
<AttributeUsage(AttributeTargets.Property)>
Public NotInheritable Class UnitsAttribute
    Inherits Attribute

    Public Sub New(ByVal unitType As eUnitType)
        Me.UnitType = unitType
    End Sub

    Public ReadOnly Property UnitType As eUnitType
End Class

''' <summary>
''' How a value is bounded by the limit of a CValueRange attribute.
''' </summary>
Public Enum eValueType
    GreaterThanOrEqualTo = 1
End Enum

''' <summary>
''' The range a property's value must lie in: a bound of a kind (eValueType) and its limit.
''' </summary>
<AttributeUsage(AttributeTargets.Property)>
Public NotInheritable Class CValueRangeAttribute
    Inherits Attribute

    Public Sub New(ByVal valueType As eValueType, ByVal limit As Double)
        Me.ValueType = valueType
        Me.Limit = limit
    End Sub

    Public ReadOnly Property ValueType As eValueType
    Public ReadOnly Property Limit As Double

    ''' <summary>
    ''' Whether a value lies in the range.
    ''' </summary>
    Public Function IsInRange(ByVal value As Double) As Boolean
        Select Case ValueType
            Case eValueType.GreaterThanOrEqualTo
                Return value >= Limit
        End Select
        Return False
    End Function
End Class
