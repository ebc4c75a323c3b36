' Shows the quick-start settings in a property grid and closes as a dialog with OK or Cancel.
' SoilProperties must be assigned before the form loads, because Load reads it.
Imports System.Windows.Forms

Public Class fQuickStart

  Public SoilProperties As BriviNor.Core.QuickStart
  Private Sub fQuickStart_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    Me.mProperty.SelectedObject = Me.SoilProperties.SubPropertyObject()
  End Sub

  Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
    Me.DialogResult = DialogResult.OK
    Me.Close()
  End Sub

  ''' <summary>
  ''' Closes without setting a result, so a modal ShowDialog call returns Cancel.
  ''' </summary>
  Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
    Me.Close()
  End Sub

End Class
