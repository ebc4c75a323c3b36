<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ELLAZOTextBox
    Inherits System.Windows.Forms.TextBox

    'FieldDescription:Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'MethodDescription:Clean up any resources being used.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'MethodDescription:Required method for Designer support - do not modify
    '	the contents of this method with the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

End Class
