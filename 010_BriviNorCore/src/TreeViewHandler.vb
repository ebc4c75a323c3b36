' Builds and reacts to the shared model tree. UpdateTreeView fills the tree of TreeForm, which
' must already be assigned and already have a root node. HandleTreeItemMouseClickLeft turns a
' clicked node's Tag into property and model view updates through ParametersHandler and
' ModelViewHandler. CurrentTreeNode and CurrentTreeNodeTagType record the last tagged node
' clicked.
Imports System.Resources


Public Class TreeViewHandler

#Region " DECLARATIONS "
    Friend Shared TreeForm As Core.TreeViewForm
    Friend Shared ModelTree As TreeView
    Friend Shared CurrentTreeNode As TreeNode
    Friend Shared CurrentTreeNodeTagType As Type
#End Region

#Region " CONSTRUCTORS "
    Friend Shared Sub DisposeTreeForm()
        If TreeForm IsNot Nothing Then
            TreeForm.Dispose()
        End If
        TreeForm = Nothing
    End Sub
    ''' <summary>
    ''' Each call appends another Shallow and Deep branch under the root, so calling it twice
    ''' duplicates them. Only Iso-1, Combo-1 and 6-piles carry Tag objects. BeginUpdate and
    ''' EndUpdate bracket the additions so the control repaints once.
    ''' </summary>
    Friend Shared Sub UpdateTreeView()
        ModelTree = TreeForm.mTree
        ModelTree.BeginUpdate()
        Dim shallFnd = ModelTree.Nodes(0).Nodes.Add("Shallow")
        Dim iso = shallFnd.Nodes.Add("Isolated Footings")
        iso.Nodes.Add("Iso-1").Tag = New IsolatedFooting

        Dim combo = shallFnd.Nodes.Add("Combined Footings")
        combo.Nodes.Add("Combo-1").Tag = New CombinedFooting

        Dim deepFnd = ModelTree.Nodes(0).Nodes.Add("Deep")
        Dim pile = deepFnd.Nodes.Add("Pile Groups")
        pile.Nodes.Add("6-piles").Tag = New PileCap

        deepFnd.Nodes.Add("Pile Piers")
        deepFnd.Nodes.Add("Battered Group")
        deepFnd.Nodes.Add("Shafts")
        deepFnd.Nodes.Add("Caissons")
        ModelTree.EndUpdate()
        ModelTree.ExpandAll()
    End Sub

#End Region

#Region " SERVICES "

    Friend Shared Sub ResetTreeForm()
        If TreeForm IsNot Nothing Then
            TreeForm.ResetTree()
        End If
    End Sub

    Friend Shared Sub RefreshTreeNode(inNode As TreeNode)

        If inNode.Nodes.Count > 0 Then
            For i As Integer = 0 To inNode.Nodes.Count - 1
                If inNode.Nodes.Count > i Then
                    RefreshTreeNode(inNode.Nodes(i))
                End If
            Next i
        End If

    End Sub

#End Region
    Friend Shared Function RefreshTreeDetObjectsNode() As Boolean
        Return False

    End Function

    ''' <summary>
    ''' Untagged nodes are ignored. Otherwise every ancestor is expanded so the selected node
    ''' becomes visible.
    ''' </summary>
    Private Shared Sub ExpandAndSelectNode(inNode As TreeNode)
        If (inNode Is Nothing OrElse inNode.Tag Is Nothing) Then
            Return
        End If

        ExpandNodeToRoot(inNode)
        ModelTree.SelectedNode = inNode

    End Sub

    ''' <summary>
    ''' Recurses up through Parent, expanding each collapsed node until the root is reached.
    ''' </summary>
    Private Shared Sub ExpandNodeToRoot(inNode As TreeNode)
        If inNode Is Nothing Then
            Return
        End If
        If Not inNode.IsExpanded Then
            inNode.Expand()
        End If

        If inNode.Parent IsNot Nothing Then
            ExpandNodeToRoot(inNode.Parent)
        End If

    End Sub
    Friend Shared Sub HandleTreeItemMouseClickLeft(inNode As TreeNode)
        ' Both fields are cleared first, so clicking an empty or untagged node leaves them
        ' Nothing.
        CurrentTreeNode = Nothing
        CurrentTreeNodeTagType = Nothing
        If inNode IsNot Nothing AndAlso inNode.Tag IsNot Nothing Then
            CurrentTreeNode = inNode
            CurrentTreeNodeTagType = inNode.Tag.GetType
            ' Only BridgePierFrame tags update the grid and the views; any other tag type is
            ' recorded but nothing is displayed.
            Dim bpa As Core.BridgePierFrame = TryCast(inNode.Tag, Core.BridgePierFrame)
            If bpa IsNot Nothing Then
                ParametersHandler.DisplayProperty(bpa.SubPropertyObject)
                ModelViewHandler.DisplayObject(bpa)
            End If
        Else
            ' An untagged node clears the property grid selection.
            ParametersHandler.DisplayProperty(Nothing)
        End If

    End Sub
    Friend Shared Sub HandleTreeItemMouseClickRight(inNode As TreeNode, point As Point, parent As Control)
        If inNode Is Nothing OrElse inNode.Tag Is Nothing Then
            Return
        End If


    End Sub
End Class
