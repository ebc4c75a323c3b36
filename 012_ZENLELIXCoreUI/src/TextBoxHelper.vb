''' <summary>
''' Bundles a view model, a property name, an item type, an item field name and a display-unit type,
''' all fixed at construction and exposed read-only. LastValueSetToTarget is the only writable
''' member. It stores a string given from outside, returns it unchanged and starts as Nothing. No
''' logic runs here; the class only carries these values together so that callers can pass them
''' around as one object.
''' </summary>
Public Class TextBoxHelper
    Public Sub New(ByVal viewModel As ViewModelBase,
                   ByVal propertyName As String,
                   ByVal itemType As System.Type,
                   ByVal itemFieldName As String,
                   ByVal unitsType As ZENLELIX.ZenvoTia.cDisplayUnit.eType)
        m_ViewModel = viewModel
        m_PropertyName = propertyName
        m_ItemType = itemType
        m_ItemFieldName = itemFieldName
        m_UnitsType = unitsType
    End Sub


    Public ReadOnly Property ViewModel() As ViewModelBase
        Get
            Return m_ViewModel
        End Get
    End Property
    Private m_ViewModel As ViewModelBase
    Public ReadOnly Property PropertyName() As String
        Get
            Return m_PropertyName
        End Get
    End Property
    Private m_PropertyName As String

    Public ReadOnly Property ItemType() As System.Type
        Get
            Return m_ItemType
        End Get
    End Property
    Private m_ItemType As System.Type
    Public ReadOnly Property ItemFieldName() As String
        Get
            Return m_ItemFieldName
        End Get
    End Property
    Private m_ItemFieldName As String
    Public ReadOnly Property UnitsType() As ZENLELIX.ZenvoTia.cDisplayUnit.eType
        Get
            Return m_UnitsType
        End Get
    End Property
    Private m_UnitsType As ZENLELIX.ZenvoTia.cDisplayUnit.eType
    Public Property LastValueSetToTarget() As String
        Get
            Return m_LastValueSetToTarget
        End Get
        Set(ByVal value As String)
            m_LastValueSetToTarget = Value
        End Set
    End Property
    Private m_LastValueSetToTarget As String
End Class
