Public Class TreeViewForm
    Inherits ZENLELIX.ZenvoTia.fFormBaseZero

    Private Sub fMainTree_Load(sender As Object, e As EventArgs) Handles Me.Load
        InitializeTree()
    End Sub

    Public Sub InitializeTree()
        ' Adds a root each call, so a second call without clearing gives two roots.
        mTree.Nodes.Add("Foundations")
    End Sub

    Public Sub ResetTree()
        mTree.Nodes.Clear()

        ' A new is tree is initialized for the fMainTree 
        ' Any program specific nodes are added in the initialization routine.
        InitializeTree()
    End Sub

End Class
