' Enum utilities: a display name for one value, name and display-name pairs for a whole enum type,
' and a parse that falls back to a default.
Imports System.ComponentModel
Imports System.Globalization

Public Module EnumHelper
    Public Function Description(eValue As [Enum]) As String
        Dim aDescription = eValue.GetType().GetField(eValue.ToString()).GetCustomAttributes(GetType(DescriptionAttribute), False)
        If Not aDescription.Any() Then
            Dim TextInfo = CultureInfo.CurrentCulture.TextInfo
            ' Without a DescriptionAttribute the name is reformatted: underscores are dropped, not
            ' spaced, so SOME_NAME becomes Somename.
            Return TextInfo.ToTitleCase(TextInfo.ToLower(eValue.ToString().Replace("_", "")))
        End If
        Return TryCast(aDescription.First(), DescriptionAttribute).Description
    End Function

    Public Function GetAllValuesAndDescriptions(Of TEnum As {Structure, IConvertible, IComparable, IFormattable})() As IEnumerable(Of KeyValuePair(Of String, String))
        If Not GetType(TEnum).IsEnum Then
            Throw New ArgumentException("TEnum must be an Enumeration type")
        End If
        Return [Enum].GetValues(GetType(TEnum)).Cast(Of [Enum])().[Select](Function(e As System.Enum) New KeyValuePair(Of String, String)(e.ToString(), Description(e)))
    End Function

    Public Function GetEnumFromString(Of T As Structure)(input As String, defaultValue As T) As T
        Try
            Dim Result As T
            If [Enum].TryParse(input, True, Result) Then
                ' Numeric strings such as "99" parse for any enum, so IsDefined rejects numbers
                ' without a named member and the default is returned.
                If [Enum].IsDefined(GetType(T), Result) Then
                    Return Result
                End If
            End If
            Return defaultValue
        Catch ex As Exception
            Return defaultValue

        End Try
    End Function

End Module
