' Lets the user pick an eTestModels value from its descriptions; OK or Enter stores it in Model.
Imports ZENLELIX.xAppLib
Public Class fModelList
    Public Model As eTestModels
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim MyList() As String = xApp.GetEnumDescriptionArray(GetType(eTestModels))

        cboModels.Items.AddRange(MyList)
        cboModels.SelectedIndex = 0
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Converts the list position to the enum, so positions must match the enum's underlying
        ' values.
        Model = CType(cboModels.SelectedIndex, eTestModels)
    End Sub

    Private Sub cboModels_KeyDown(sender As Object, e As KeyEventArgs) Handles cboModels.KeyDown
        If e.KeyCode = Keys.Enter Then
            btnOK.PerformClick()
        End If
    End Sub
End Class
