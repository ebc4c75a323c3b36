' Attribute recording one cDisplayUnit.eType value, fixed by its constructor and read back through
' UnitType.
Imports ZENLELIX.ZenvoTia

Public Class UnitTypeAttribute
    Inherits Attribute
    Private m_UnitType As cDisplayUnit.eType

    Public Sub New(ByVal unitType As cDisplayUnit.eType)
        MyBase.New()
        Me.m_UnitType = unitType
    End Sub

    Public ReadOnly Property UnitType As cDisplayUnit.eType
        Get
            Return Me.m_UnitType
        End Get
    End Property
End Class
