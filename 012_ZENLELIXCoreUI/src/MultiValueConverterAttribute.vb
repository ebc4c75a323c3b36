''' <summary>
''' Attribute carrying a converter Type, given once to the constructor and read back through
''' ConverterType.
''' </summary>
Public Class MultiValueConverterAttribute
    Inherits Attribute
    Sub New(converterType As Type)
        MyBase.New()
        m_ConverterType = converterType
    End Sub

    Private m_ConverterType As Type
    ReadOnly Property ConverterType As Type
        Get
            Return m_ConverterType
        End Get
    End Property

End Class
