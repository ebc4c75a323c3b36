Public Class TreeViewExt

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If

    End Sub

    Public Sub New()
        'This call is required by the Windows.Forms Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
    End Sub
    Private Sub Tree_AfterSelect(sender As Object, e As System.Windows.Forms.TreeViewEventArgs) Handles Me.AfterSelect
        TreeViewHandler.HandleTreeItemMouseClickLeft(SelectedNode)
    End Sub

    Private Sub Tree_NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles Me.NodeMouseClick
        If e.Button = MouseButtons.Right Then
            ' Selecting the node raises AfterSelect, so the left-click handler runs before the
            ' right-click handler, which then works on the clicked node.
            If Not e.Node.Equals(SelectedNode) Then
                SelectedNode = e.Node
            End If
            ' e.X and e.Y are relative to this tree, not to the screen.
            TreeViewHandler.HandleTreeItemMouseClickRight(e.Node, New Point(e.X, e.Y), Me)
        End If
    End Sub

End Class
