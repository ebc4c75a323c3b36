' Members of ZENLELIX.NAUtil that the template library (001 + 007 ExtendedTemplates) uses.
Namespace Common
    Partial Public Class cBaseObject
        ''' <summary>True while the object is picked in a view.</summary>
        Public Selected As Boolean

        ''' <summary>A copy of value's base data (ID name, name, caption, alive flag).</summary>
        Public Sub New(ByVal value As cBaseObject)
            MyBase.New()
            If value Is Nothing Then Exit Sub
            IDName = value.IDName
            Name = value.Name
            Caption = value.Caption
            Alive = value.Alive
        End Sub
    End Class
End Namespace
