' Converts enum values to and from display text, using a member's Description attribute when it
' has one and the member name otherwise. cEnumTypeConverter is built for one enum type and uses it
' in both directions, while GetDescription does the same lookup for any enum value without a
' converter. cGeneralDoubleArray wraps a Double array with a StartIndex..EndIndex window, and its
' text form reports the window's size.
Imports System.ComponentModel
Imports System.Reflection


Public Class cEnumTypeConverter
    Inherits EnumConverter

    ''' <summary>
    ''' Same type that is passed to the base; kept here so the overrides can read its fields by
    ''' reflection.
    ''' </summary>
    Dim myEnumType As System.Type

    Sub New(ByVal inType As System.Type)

        MyBase.New(inType)
        myEnumType = inType

    End Sub


    Public Overrides Function CanConvertTo(ByVal inContext As System.ComponentModel.ITypeDescriptorContext, ByVal inDestType As System.Type) As Boolean

        ' Only String targets are accepted, so callers can ask for no other conversion.
        Return inDestType Is GetType(System.String)

    End Function

    Public Overrides Function ConvertTo(ByVal inContext As System.ComponentModel.ITypeDescriptorContext, ByVal inCulture As System.Globalization.CultureInfo, ByVal inValue As Object, ByVal inDestType As System.Type) As Object

        Dim mbr As System.Reflection.MemberInfo

        If inValue IsNot Nothing Then
            ' GetName returns Nothing for a value that matches no declared member, so inValue must
            ' be a defined member or GetField fails.
            mbr = myEnumType.GetField([Enum].GetName(myEnumType, inValue))
            Dim attribute As DescriptionAttribute = System.Attribute.GetCustomAttribute(mbr, GetType(System.ComponentModel.DescriptionAttribute))
            If attribute IsNot Nothing Then
                ConvertTo = attribute.Description
            Else
                ConvertTo = inValue.ToString()
            End If
        Else
            ConvertTo = Nothing
        End If

    End Function

    Public Overrides Function CanConvertFrom(ByVal inContext As System.ComponentModel.ITypeDescriptorContext, ByVal inSrcType As System.Type) As Boolean

        Return inSrcType Is GetType(System.String)

    End Function

    Public Overrides Function ConvertFrom(ByVal inContext As System.ComponentModel.ITypeDescriptorContext, ByVal inCulture As System.Globalization.CultureInfo, ByVal value As Object) As Object

        ' A Description match is tried first across every field. The instance field that holds the
        ' value has no Description, so it is skipped. If no description matches, Enum.Parse reads
        ' the text as a member name or number and throws on anything else.
        For Each fld As System.Reflection.FieldInfo In myEnumType.GetFields()
            Dim attribute As DescriptionAttribute = System.Attribute.GetCustomAttribute(fld, GetType(System.ComponentModel.DescriptionAttribute))
            If attribute IsNot Nothing AndAlso DirectCast(value, String) = attribute.Description Then
                Return [Enum].Parse(myEnumType, fld.Name)
            End If
        Next
        Return [Enum].Parse(myEnumType, DirectCast(value, String))

    End Function

 
    ''' <summary>
    ''' Same lookup as ConvertTo, keyed on the value's own runtime type, so it needs no converter
    ''' instance.
    ''' </summary>
    Public Shared Function GetDescription(ByVal inValue As [Enum]) As String

        Dim inType As System.Type = inValue.GetType
        Dim mbr As System.Reflection.MemberInfo
        mbr = inType.GetField([Enum].GetName(inType, inValue))
        Dim attribute As DescriptionAttribute = System.Attribute.GetCustomAttribute(mbr, GetType(System.ComponentModel.DescriptionAttribute))
        If attribute IsNot Nothing Then
            GetDescription = attribute.Description
        Else
            GetDescription = inValue.ToString()
        End If


    End Function

End Class

''' <summary>
''' Double array with a window from StartIndex to EndIndex. Both bounds start at 0, and only the
''' Data setter and ReDimPreserveArray move EndIndex.
''' </summary>
Public Class cGeneralDoubleArray

    Private m_Data() As Double
    Public StartIndex As Integer
    Public EndIndex As Integer

    Public Sub New(ByVal inCount As Integer)

        ' ReDim takes an upper bound, so an inCount of 5 gives 6 elements; EndIndex stays 0.
        ReDim m_Data(inCount)

    End Sub

    Public Property Data() As Double()
        Get
            Return m_Data
        End Get
        Set(ByVal value As Double())
            m_Data = value
            ' EndIndex is filled in only while it is still 0, so an end set earlier survives a new
            ' array.
            If EndIndex = 0 Then EndIndex = m_Data.Length - 1
        End Set
    End Property

    Public Sub ReDimArray(ByVal inCount As Integer)

        ' Contents are discarded and EndIndex is left as it was.
        ReDim m_Data(inCount)

    End Sub

    Public Sub ReDimPreserveArray(ByVal inCount As Integer)

        ReDim Preserve m_Data(inCount)
        ' After resizing, the window end always moves to the new last element.
        EndIndex = m_Data.Length - 1

    End Sub

    Public Overrides Function ToString() As String

        ' With Start 2 and End 6 the text reads "(5 values)".
        Return String.Format("<Click to Modify ({0} values)>", EndIndex - StartIndex + 1)

    End Function

End Class
