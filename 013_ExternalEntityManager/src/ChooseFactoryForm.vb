''' <summary>
''' On load, fills ComboBox1 with the factory names that a cFactoryManagement instance returns for
''' the executable file path captured when the form is created.
''' </summary>
Public Class ChooseFactoryForm
    Dim factoryManagement As New cFactoryManagement
    ReadOnly factoriesPath As String = ZENLELIX.ZenvoTia.xApplication.ExecutableFilePath

    Private Sub ChooseFactoryForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ComboBox1.Items.AddRange(factoryManagement.GetFactoryNames(factoriesPath).ToArray)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

    End Sub
End Class
