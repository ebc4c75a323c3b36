Imports ZENLELIX.ZenvoTia

Imports System.Windows.Controls

Imports System.Runtime.InteropServices
Imports System.Windows
Imports System.Globalization

Public Module modGlobal

#Region "variables"

    ' Flag indicating if the current implementation is being used for Release or Debug
    Public ProgramForRelease As Boolean

#End Region

#Region "functions"

    ''' <summary>
    ''' Trims both names and ignores case under the invariant culture. Nothing and "" count as
    ''' equal, and " Beam" matches "BEAM".
    ''' </summary>
    Friend Function StrCompX(ByVal nameA As String, ByVal nameB As String) As Boolean
        If nameA = vbNullString Then nameA = ""
        If nameB = vbNullString Then nameB = ""

        Return String.Compare(Trim(nameA), Trim(nameB), StringComparison.InvariantCultureIgnoreCase) = 0
    End Function
    ''' <summary>
    ''' Unlike the Boolean overload this one does not trim, so " a" and "a" compare unequal.
    ''' </summary>
    Friend Function StrCompX(ByVal String1 As String, ByVal String2 As String, ByVal Compare As Microsoft.VisualBasic.CompareMethod) As Integer
        '-------------------------------------------------------------------------------
        ' PURPOSE:      replacement of StrComp to handle Empty ("") string and
        '               nothing string (null string by setting them to "", which is 
        '               handled by StrComp
        '-------------------------------------------------------------------------------

        ' Value  | Condition
        ' =============================
        '   <0   | String1 is less than String2.
        '    0   | String1 is equal to String2.
        '   >0   | String1 is greater than String2.


        If String1 = vbNullString Then String1 = ""
        If String2 = vbNullString Then String2 = ""

        Return String.Compare(String1, String2, If(Compare = Microsoft.VisualBasic.CompareMethod.Binary, StringComparison.Ordinal, StringComparison.InvariantCultureIgnoreCase))
    End Function

    ''' <summary>
    ''' Returns "" for Nothing or "". Invariant culture keeps the result the same whatever the
    ''' user's locale, e.g. " abc " becomes "ABC" with trimming on.
    ''' </summary>
    Friend Function UCASEX(ByVal name As String, Optional ByVal trimString As Boolean = True) As String
        ' Use for all name upper case comparisons to ensure that English, French ("à", reaches with accent?), etc. are consistent

        If name = "" Then
            Return ""
        ElseIf name Is Nothing Then
            Return ""
        Else
            ' With trimString False surrounding spaces stay, so " a" becomes " A".
            If trimString Then
                Return Trim(name).ToUpper(CultureInfo.InvariantCulture)
            Else
                Return name.ToUpper(CultureInfo.InvariantCulture)
            End If
        End If
    End Function

#End Region

End Module
