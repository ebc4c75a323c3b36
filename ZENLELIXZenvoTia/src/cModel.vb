''' <summary>
''' A model as the application holds it: its database units and its display unit set.
''' </summary>
Partial Public Class cModel
    Private m_DatabaseUnits As New cUnits()
    Private m_DisplayUnitSet As cDisplayUnitSet

    Public Sub New()
        m_DisplayUnitSet = New cDisplayUnitSet(Me)
    End Sub

    ''' <summary>The units in which the model stores its values.</summary>
    Public Property DatabaseUnits As cUnits
        Get
            Return m_DatabaseUnits
        End Get
        Set(ByVal value As cUnits)
            If value Is Nothing Then Throw New cException(cException.eType.ArgumentNullException)
            m_DatabaseUnits = value
        End Set
    End Property

    Public Function DatabaseUnitsAreMetric() As Boolean
        Return m_DatabaseUnits.IsMetric
    End Function

    ''' <summary>The display units of each kind of value.</summary>
    Public ReadOnly Property CurrentDisplayUnitSet As cDisplayUnitSet
        Get
            Return m_DisplayUnitSet
        End Get
    End Property
End Class

''' <summary>
''' The model object that the programs create and register in xApplication.ObjectModels.
''' </summary>
Partial Public Class cObjectModel
    Inherits cModel

    Public Sub New(ByVal doInitialize As Boolean, Optional ByVal desiredDatabaseUnits As cUnits = Nothing)
        MyBase.New()
        If desiredDatabaseUnits IsNot Nothing Then
            DatabaseUnits = New cUnits(desiredDatabaseUnits.Length, desiredDatabaseUnits.Force, desiredDatabaseUnits.Temperature)
        End If
        If doInitialize Then Initialize()
    End Sub

    ''' <summary>False once the model is closed.</summary>
    Public Property Alive As Boolean

    ''' <summary>Starts the display units from the database units.</summary>
    Public Sub Initialize()
        CurrentDisplayUnitSet.InitializeDisplayUnitSet()
    End Sub
End Class

''' <summary>The display units of a model, per kind of value (cDisplayUnit.eType).</summary>
Partial Public Class cDisplayUnitSet
    Private ReadOnly m_Model As cModel

    Friend Sub New(ByVal model As cModel)
        m_Model = model
    End Sub

    ''' <summary>Every kind is shown in the model's database units until the user changes it.</summary>
    Public Sub InitializeDisplayUnitSet()
        Dim db = m_Model.DatabaseUnits
        cDisplayUnit.UpdateCurrentUnitsToDefaults(cDisplayUnit.eDefaultUnitsSetType.ProgramDefault, db.Length, db.Force, db.Temperature)
    End Sub

    ''' <summary>The present display unit of one kind of value.</summary>
    Public ReadOnly Property DisplayUnits(ByVal unitType As cDisplayUnit.eType) As cDisplayUnit
        Get
            Return New cDisplayUnit(unitType, cDisplayUnit.CurrentUnits)
        End Get
    End Property
End Class
