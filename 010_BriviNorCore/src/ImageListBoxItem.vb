' A list box item that adds a plain, settable Name string backed by a private field.
Imports ZENLELIX.ZenvoTia

Public Class ImageListBoxItem
    Inherits ZenleLixListBoxItem

    Public Property [Name] As String
        Get
            Return _Name
        End Get
        Set(value As String)
            _Name = value
        End Set
    End Property
    Private _Name As String

End Class
