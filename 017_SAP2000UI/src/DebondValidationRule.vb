' Checks a semicolon-separated debonding entry as a WPF validation rule: the first value is the
' start length and an optional second is the end length. Both must parse as numbers and be
' non-negative. When the shared distance type on TendonLayoutDataSuperTViewModel is Relative, each
' value is also capped at 0.5.
Imports System.Globalization
Imports System.Windows.Controls
Imports ZENLELIX.ZenvoTia
Namespace SAP2000UI
    Friend Class DebondValidationRule
        Inherits ValidationRule

        Public Overrides Function Validate(value As Object, cultureInfo As CultureInfo) As ValidationResult
            ' A null value counts as valid, so an empty binding raises no error.
            If value Is Nothing Then Return New ValidationResult(True, Nothing)

            ' Empty entries are dropped, so "0.1;;0.3" yields two entries.
            Dim MultiTendonPositions As String() = Convert.ToString(value).Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries)
            Dim debondStart As Double
            Dim debondEnd As Double

            If MultiTendonPositions.Length = 0 OrElse Not Double.TryParse(MultiTendonPositions(0), debondStart) Then
                Return New ValidationResult(False,
                        String.Format(cI18N.GT("'{0} is not a valid debonding length.", "TendonLayoutDataSuperT"), value.ToString))
            Else
                ' Only the first two entries are checked and any later ones are ignored. With a
                ' single entry, debondEnd keeps its default of 0 and passes every range check.
                If MultiTendonPositions.Count > 1 Then
                    If Not Double.TryParse(MultiTendonPositions(1), debondEnd) Then
                        Return New ValidationResult(False,
                        String.Format(cI18N.GT("'{0} is not a valid debonding length.", "TendonLayoutDataSuperT"), value.ToString))
                    End If
                End If

                If debondStart < 0 OrElse debondEnd < 0 Then
                    Return New ValidationResult(False, cI18N.GT("The debonding length cannot be negative.", "TendonLayoutDataSuperT"))
                Else
                    ' The limit follows the view model's shared distance type at the moment of
                    ' validation, so switching that type changes which entries pass.
                    If TendonLayoutDataSuperTViewModel.DebondDistanceType = TendonLayoutDataSuperTViewModel.eDistanceType.Relative Then
                        ' For example, "0.2;0.6" fails here because 0.6 is above 0.5.
                        If debondStart > 0.5 OrElse debondEnd > 0.5 Then
                            Return New ValidationResult(False,
                            cI18N.GT("The debonding relative length at one end cannot be greater than 0.5.", "TendonLayoutDataSuperT"))
                        End If
                    End If
                End If
            End If

            Return New ValidationResult(True, Nothing)
        End Function
    End Class
End Namespace
