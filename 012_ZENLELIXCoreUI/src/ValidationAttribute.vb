''' <summary>
''' Attribute holding validation-rule Types given as constructor arguments, copied in order into a
''' private list; with no arguments or Nothing the list is empty but never Nothing.
''' </summary>
Public Class ValidationAttribute
    Inherits Attribute
    Private m_ValidationRuleTypes As List(Of Type)

    Public Sub New(ParamArray validationRuleTypes As Type())
        MyBase.New()
        m_ValidationRuleTypes = New List(Of Type)
        If validationRuleTypes Is Nothing OrElse validationRuleTypes.Count <= 0 Then
            Exit Sub
        End If
        For i As Integer = 0 To validationRuleTypes.Count - 1
            m_ValidationRuleTypes.Add(validationRuleTypes(i))
        Next
    End Sub

    Public ReadOnly Property ValidationRuleTypes() As List(Of Type)
        Get
            Return m_ValidationRuleTypes
        End Get
    End Property
End Class
