' Supports property-grid editing. Three UITypeEditor classes ask the grid for a modal edit button,
' but their EditValue opens no dialog and only hands back the incoming value. cEnumTypeConverter
' shows enum members by their DescriptionAttribute text and turns that text back into the member.
' GetDescription does the same lookup as ConvertTo through a static call.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Design
Imports System.Globalization
Imports System.Reflection

''' <summary>
''' The Modal style puts an ellipsis button in the grid. Pressing it changes nothing, because
''' EditValue just returns the current value cast to cSoilDataForK.
''' </summary>
Public Class MaterialListConvertor
    Inherits UITypeEditor

    Private m_SelectedItemValue As Object

    Public Overrides Function GetEditStyle(context As ITypeDescriptorContext) As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function

    Public Overrides Function EditValue(context As ITypeDescriptorContext, provider As IServiceProvider, value As Object) As Object

        ' The cast passes Nothing through. It throws InvalidCastException when the property holds
        ' any other type.
        Return CType(value, cSoilDataForK)

    End Function

End Class
''' <summary>
''' Returns the value it was given, so the grid's edit button leaves the property unchanged.
''' </summary>
Public Class CableDiamterEditor
    Inherits UITypeEditor

    Private m_SelectedItemValue As Object

    Public Overrides Function GetEditStyle(context As ITypeDescriptorContext) As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function

    Public Overrides Function EditValue(context As ITypeDescriptorContext, provider As IServiceProvider, value As Object) As Object

        Return value
    End Function

End Class
Public Class SoilKValuesEditor
    Inherits UITypeEditor

    Private m_SelectedItemValue As Object

    Public Overrides Function GetEditStyle(context As ITypeDescriptorContext) As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function

    Public Overrides Function EditValue(context As ITypeDescriptorContext, provider As IServiceProvider, value As Object) As Object

        ' Same behaviour as MaterialListConvertor: the value comes back cast to cSoilDataForK, and
        ' any other type makes the cast throw.
        Return CType(value, cSoilDataForK)

    End Function

End Class
Public Class cEnumTypeConverter
    Inherits EnumConverter

    'This class makes it possible to use Enums in property grids as drop-downs with formatting string values

    Dim myEnumType As Type

    ''' <summary>
    ''' The enum type is kept because ConvertTo and ConvertFrom both reflect over its fields to find
    ''' DescriptionAttribute text.
    ''' </summary>
    Public Sub New(ByVal inType As Type)
        MyBase.New(inType)
        Me.myEnumType = inType
    End Sub

    ''' <summary>
    ''' Only strings are offered as a target, so the grid always asks ConvertTo for display text.
    ''' </summary>
    Public Overrides Function CanConvertTo(ByVal inContext As ITypeDescriptorContext, ByVal inDestType As Type) As Boolean
        Return inDestType Is GetType(String)
    End Function

    Public Overrides Function ConvertTo(ByVal inContext As ITypeDescriptorContext, ByVal inCulture As CultureInfo, ByVal inValue As Object, ByVal inDestType As Type) As Object
        If inValue IsNot Nothing Then
            ' Enum.GetName returns Nothing for a value that matches no named member, such as a
            ' combined flag value. GetField(Nothing) then throws ArgumentNullException.
            Dim mi As MemberInfo = myEnumType.GetField([Enum].GetName(myEnumType, inValue))
            Dim DA As DescriptionAttribute = CType(Attribute.GetCustomAttribute(mi, GetType(DescriptionAttribute)), DescriptionAttribute)
            If DA IsNot Nothing Then
                Return DA.Description
            Else
                ' A member with no DescriptionAttribute is shown by its identifier.
                Return inValue.ToString
            End If
        Else
            Return Nothing
        End If
    End Function

    Public Overrides Function CanConvertFrom(ByVal inContext As ITypeDescriptorContext, ByVal inSrcType As Type) As Boolean
        Return inSrcType Is GetType(String)
    End Function

    ''' <summary>
    ''' Reverses ConvertTo. For example, a member declared with Description "Fixed End" comes back
    ''' from the string "Fixed End". Text that matches no description is then parsed as a member
    ''' name.
    ''' </summary>
    Public Overrides Function ConvertFrom(ByVal inContext As ITypeDescriptorContext, ByVal inCulture As CultureInfo, ByVal value As Object) As Object
        Dim mis() As Reflection.FieldInfo = myEnumType.GetFields()
        For Each mi As Reflection.FieldInfo In mis
            Dim DA As DescriptionAttribute = DirectCast(Attribute.GetCustomAttribute(mi, GetType(DescriptionAttribute)), DescriptionAttribute)
            If DA IsNot Nothing AndAlso CStr(value) = DA.Description Then
                Return [Enum].Parse(myEnumType, mi.Name)
            End If
        Next

        ' Enum.Parse also accepts numeric strings and comma-separated names. It throws
        ' ArgumentException when the text is neither a description nor a valid name.
        Return [Enum].Parse(myEnumType, CStr(value))
    End Function

    Public Shared Function GetDescription(ByVal inValue As [Enum]) As String
        Dim enumType As Type = inValue.[GetType]()
        Dim mi As MemberInfo = enumType.GetField([Enum].GetName(enumType, CObj(inValue)))
        Dim DA As DescriptionAttribute = CType(Attribute.GetCustomAttribute(mi, GetType(DescriptionAttribute)), DescriptionAttribute)
        If DA IsNot Nothing Then
            Return DA.Description
        Else
            Return inValue.ToString
        End If
    End Function 'GetDescription

End Class 'cEnumTypeConverter
