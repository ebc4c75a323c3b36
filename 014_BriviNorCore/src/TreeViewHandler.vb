''' <summary>
''' Fills and responds to the model tree in the tree form through shared fields. UpdateTreeView adds
''' footing categories under the tree's first root node and attaches new footing objects as the Tag
''' of three leaf nodes. A left click records the clicked node and its Tag type. If the Tag is a
''' BridgePierFrame, the click sends that object's property object to ParametersHandler and the
''' object to ModelViewHandler.DisplayObject; a click on an untagged node clears the property
''' display.
''' </summary>
Public Class TreeViewHandler
#Region "Fields"
  Friend Shared CurrentTreeNode As TreeNode
  Friend Shared CurrentTreeNodeTagType As Type
  Friend Shared ModelTree As TreeView
  Friend Shared TreeForm As TreeViewForm
#End Region

#Region "Subs"
  Friend Shared Sub DisposeTreeForm()
    If TreeForm Is Nothing Then Exit Sub

    TreeForm.Dispose()
    TreeForm = Nothing
  End Sub
  '-
  Friend Shared Sub UpdateTreeView()
    ' TreeForm must be set and its tree must already have a root at Nodes(0). Each call appends
    ' the Shallow and Deep branches again, and BeginUpdate holds redrawing until EndUpdate.
    ModelTree = TreeForm.mTree
    ModelTree.BeginUpdate()

    Dim shallowFooting = ModelTree.Nodes(0).Nodes.Add("Shallow")
    ' Only Iso-1, Combo-1 and 6-piles receive a Tag; the category nodes have none, so clicking
    ' them clears the property display.
    shallowFooting.Nodes.Add("Isolated Footings").Nodes.Add("Iso-1").Tag = New IsolatedFooting
    shallowFooting.Nodes.Add("Combined Footings").Nodes.Add("Combo-1").Tag = New CombinedFooting

    Dim deepFooting = ModelTree.Nodes(0).Nodes.Add("Deep")
    deepFooting.Nodes.Add("Pile Groups").Nodes.Add("6-piles").Tag = New PileCap
    deepFooting.Nodes.Add("Pile Piers")
    deepFooting.Nodes.Add("Battered Group")
    deepFooting.Nodes.Add("Shafts")
    deepFooting.Nodes.Add("Caissons")

    ModelTree.EndUpdate()
    ModelTree.ExpandAll()
  End Sub
  '--------------------------------------------------------------------------------------------------
  Friend Shared Sub ResetTreeForm()
    If TreeForm Is Nothing Then Exit Sub

    TreeForm.ResetTree()
  End Sub
  '--------------------------------------------------------------------------------------------------
  Friend Shared Sub RefreshTreeNode(inNode As TreeNode)
    For i = 0 To inNode.Nodes.Count - 1
      ' Recurses through every descendant; the index check skips positions past the current child
      ' count.
      If i >= inNode.Nodes.Count Then Continue For
      RefreshTreeNode(inNode.Nodes(i))
    Next
  End Sub
  '-
  Friend Shared Function RefreshTreeDetObjectsNode() As Boolean
    Return False
  End Function
  '--------------------------------------------------------------------------------------------------
  Private Shared Sub ExpandAndSelectNode(inNode As TreeNode)
    ' Nodes without a Tag are never selected, and ancestors are expanded first so that the
    ' selected node is visible.
    If inNode Is Nothing OrElse inNode.Tag Is Nothing Then Exit Sub

    ExpandNodeToRoot(inNode)
    ModelTree.SelectedNode = inNode
  End Sub
  '-
  Private Shared Sub ExpandNodeToRoot(inNode As TreeNode)
    If inNode Is Nothing Then Exit Sub

    ' Expands this node, then recurses through each parent up to the root.
    If inNode.IsExpanded = False Then _
      inNode.Expand()
    If inNode.Parent IsNot Nothing Then _
      ExpandNodeToRoot(inNode.Parent)
  End Sub
  '--------------------------------------------------------------------------------------------------
  Friend Shared Sub HandleTreeItemMouseClickLeft(
    inNode As TreeNode
  )
    ' Both fields are cleared first, so they stay Nothing for a null or untagged node.
    CurrentTreeNode = Nothing
    CurrentTreeNodeTagType = Nothing

    If inNode IsNot Nothing AndAlso inNode.Tag IsNot Nothing Then
      CurrentTreeNode = inNode
      CurrentTreeNodeTagType = inNode.Tag.GetType

      ' A Tag of any other type stays recorded in the two fields but displays nothing.
      Dim model = TryCast(inNode.Tag, BridgePierFrame)
      If model IsNot Nothing Then
        ParametersHandler.DisplayProperty(
          model.SubPropertyObject
        )

        ModelViewHandler.DisplayObject(model)

        Exit Sub
      End If

    Else

      ' Passing Nothing clears the property display when the node is null or untagged.
      ParametersHandler.DisplayProperty(Nothing)
    End If

  End Sub
  '-
  Friend Shared Sub HandleTreeItemMouseClickRight(inNode As TreeNode, point As Point, parent As Control)
    If inNode Is Nothing Then Exit Sub

    Dim anObject As Object = inNode.Tag
  End Sub
#End Region
End Class
