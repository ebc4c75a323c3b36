Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

Namespace SAP2000UI
Public Class AssignAreaThicknessOverwritesView

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Shared by both thickness TextBoxes; e.Handled = True drops the typed text.
    ''' </summary>
    Public Sub TextBox_PreviewTextInput(ByVal sender As Object, _
        ByVal e As TextCompositionEventArgs)

        Dim NewString As String

        Try
            NewString = e.Text

            'Only allow the user to use the key press if the key is 0 to 9
            Select Case NewString
                Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9"
                Case Else
                    e.Handled = True
                    Exit Sub
            End Select

            'Enforce integer only entries
            If TypeOf e.Source Is TextBox Then
                Dim TB As TextBox = CType(e.Source, TextBox)

                ' Leading-zero and three-digit limits together keep typed entries between 1 and
                ' 999.
                If TB.Text.Length = 0 AndAlso e.Text = "0" Then 'The first character cannot be 0 or ""
                    e.Handled = True
                    Exit Sub
                ElseIf TB.Text.Length = 3 AndAlso TB.SelectionLength = 0 Then 'No more than 3 characters
                    e.Handled = True
                    Exit Sub
                End If
            Else
                e.Handled = True 'Error
            End If

        Catch ex As Exception
            e.Handled = True 'Error
            Exit Sub
        End Try

    End Sub

End Class
End Namespace
