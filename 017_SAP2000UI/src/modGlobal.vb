' Shared constants and string helpers that treat Nothing as an empty string and compare or
' upper-case using invariant culture rules.
Namespace SAP2000UI
Module modGlobal

    Public Const LINETYPE_STRAIGHT As Integer = 0
    Public Const LINETYPE_CURVED As Integer = 1
    Public Const LINETYPE_CABLE As Integer = 2
    Public Const LINETYPE_TENDON As Integer = 3
    Public Const kEmptyString As String = ""

    Friend Function StrCompX(nameA As String, nameB As String) As Boolean

        If nameA = Nothing Then
            nameA = ""
        End If

        If nameB = Nothing Then
            nameB = ""
        End If

        ' Returns True when the trimmed names match ignoring case, so " Beam1" and "BEAM1" are
        ' equal.
        Return String.Compare(Trim(nameA), Trim(nameB), StringComparison.InvariantCultureIgnoreCase) = 0

    End Function

    Friend Function StrCompX(String1 As String, String2 As String, Compare As CompareMethod) As Integer

        If String1 = Nothing Then
            String1 = ""
        End If

        If String2 = Nothing Then
            String2 = ""
        End If

        ' Returns the signed case-insensitive comparison of the untrimmed strings: negative, zero
        ' or positive.
        Return String.Compare(String1, String2, StringComparison.InvariantCultureIgnoreCase)

    End Function

    Friend Function UCASEX(name As String, Optional trimString As Boolean = True) As String

        If name = "" Then
            Return ""
        End If

        If name Is Nothing Then
            Return ""
        End If

        ' Trims leading and trailing spaces by default, then upper-cases with the invariant
        ' culture, so the result does not depend on the user's locale.
        If trimString Then
            Return Trim$(name).ToUpper(Globalization.CultureInfo.InvariantCulture)
        Else
            Return name.ToUpper(Globalization.CultureInfo.InvariantCulture)
        End If

    End Function


    ''' <summary>
    ''' The angle of the point (x, y) from the x axis, in radians (-pi to pi).
    ''' </summary>
    Friend Function ATN2(y As Double, x As Double) As Double
        Return Math.Atan2(y, x)
    End Function

End Module
End Namespace
