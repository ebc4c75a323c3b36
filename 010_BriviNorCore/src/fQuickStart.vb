' Shows the property sheet of SoilProperties, which must be assigned before Load. OK closes with
' DialogResult.OK; Cancel closes without setting a result.
Imports System.Windows.Forms

Public Class fQuickStart

    Private Sub fQuickStart_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        mProperty.SelectedObject = SoilProperties.SubPropertyObject

    End Sub
    Public SoilProperties As QuickStart

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
