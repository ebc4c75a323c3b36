Imports System.ComponentModel
Imports System.Linq.Expressions

''' <summary>Names of members taken from lambda expressions (so renaming a property updates its uses).</summary>
Partial Public NotInheritable Class cReflectionHelper

    ''' <summary>The name of the property the expression reads, e.g. Function(obj) obj.Width gives "Width".</summary>
    Public Shared Function GetPropertyName(Of T, TProperty)(ByVal expression As Expression(Of Func(Of T, TProperty))) As String
        Return MemberName(expression)
    End Function

    Public Shared Function GetPropertyName(Of T)(ByVal expression As Expression(Of Func(Of T, Object))) As String
        Return MemberName(expression)
    End Function

    Public Shared Function GetPropertyName(Of TProperty)(ByVal expression As Expression(Of Func(Of TProperty))) As String
        Return MemberName(expression)
    End Function

    Private Shared Function MemberName(ByVal expression As LambdaExpression) As String
        If expression Is Nothing Then Throw New cException(cException.eType.ArgumentNullException)
        Dim body As Expression = expression.Body
        While body.NodeType = ExpressionType.Convert OrElse body.NodeType = ExpressionType.ConvertChecked
            body = DirectCast(body, UnaryExpression).Operand
        End While
        Dim member = TryCast(body, MemberExpression)
        If member Is Nothing Then Throw New cException(cException.eType.BadArgument, "The expression does not read a property: " & expression.ToString())
        Return member.Member.Name
    End Function

    ''' <summary>The unit name of a kind of value, e.g. "(kip/in2)" with brackets.</summary>
    Public Shared Function GetUnitsNameString(ByVal unitType As cDisplayUnit.eType, ByVal inBrackets As Boolean) As String
        Return cDisplayUnit.Name(unitType, inBrackets)
    End Function
End Class

''' <summary>
''' Property-grid converter that lists a class's properties in the order given by SortOrder (the
''' rest follow by name).
''' </summary>
Partial Public Class cPropertyNameSorterBase
    Inherits ExpandableObjectConverter

    ''' <summary>Property names in the order they are shown.</summary>
    Protected SortOrder As String() = New String() {}

    Public Sub New()
    End Sub

    Protected Shared Function GetPropertyName(Of T, TProperty)(ByVal expression As Expression(Of Func(Of T, TProperty))) As String
        Return cReflectionHelper.GetPropertyName(expression)
    End Function

    Public Overrides Function GetPropertiesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributes() As Attribute) As PropertyDescriptorCollection
        Dim pdc = TypeDescriptor.GetProperties(value, attributes)
        Return pdc.Sort(If(SortOrder, New String() {}))
    End Function
End Class
