' Lets a property grid edit a FoundationSpring in a modal FoundationSpringForm. EditValue hands
' the spring to the form, shows it, and returns the object it was given, not anything read back
' from the form.
Imports System.ComponentModel
Imports System.Drawing.Design

Public Class FoundationSpringEditor
    Inherits UITypeEditor

    Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function 'GetEditStyle

    Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
        Try
            Dim tSpring As FoundationSpring = CType(value, FoundationSpring)
            Dim tForm As New FoundationSpringForm
            tForm.Spring = tSpring
            tForm.ShowDialog()
            tForm.Dispose()
            Return value
        Catch ex As Exception
        End Try
        ' Reached only when the cast or the dialog throws; the grid then receives Nothing.
        Return Nothing
    End Function 'EditValue
End Class
