''' <summary>
''' A dialog that shows a bridge model as a tree and, for the selected component, shows that
''' component's first sub-property object in a property grid and a large matching picture. The Load
''' handler builds the tree from the model and selects the first child node. Selecting a node raises
''' AfterSelect, which passes the node to SetSelectedNode. SetSelectedNode casts the node's Tag to
''' cBridgeComponent, records the node and component, and then calls InitializeObjectDisplay.
''' BridgeModel must be set before the form loads, because building the tree reads m_Model directly.
''' OK and Cancel set DialogResult and close the form.
''' </summary>
Public Class fComponentDetails
    ''' <summary>
    ''' Model shown as the tree's root, supplied through BridgeModel.
    ''' </summary>
    Private m_Model As cObjectsModel
    Private m_SelectedPath As String
    ''' <summary>
    ''' Last node whose Tag was a cBridgeComponent. It stays unchanged when a non-component node is
    ''' selected.
    ''' </summary>
    Private m_SelNode As TreeNode
    ''' <summary>
    ''' Component currently displayed. InitializeObjectDisplay reads it, so it must be assigned
    ''' before that call.
    ''' </summary>
    Private m_DataObject As cBridgeComponent

    'setup
    Public Property BridgeModel() As cObjectsModel
        Get
            Return m_Model
        End Get
        Set(ByVal value As cObjectsModel)
            m_Model = value
        End Set
    End Property
    Private Sub InitializeTreeView()
        ' The tree is hidden while nodes are added so it is not repainted for each node, and it is
        ' shown again once building ends.
        Me.trvMain.Visible = False
        Me.Refresh()

        'Create the root node
        Dim tN As TreeNode
        tN = trvMain.Nodes.Add(m_Model.Name)
        ' The root's Tag is the model itself rather than a cBridgeComponent, so selecting the root
        ' fails the TryCast and leaves the current display as it is.
        tN.Tag = m_Model
        tN.Name = m_Model.Name
        ' The model itself fills in the child nodes under the root. The meaning of the True
        ' argument is set by cObjectsModel.
        m_Model.UpdateTreeView(tN, True)
        SetImageKey(tN)
        tN.ImageKey = "Library"
        tN.Expand()
        ' Selecting the first child raises AfterSelect, so the grid and picture are already filled
        ' when the dialog opens. An empty model leaves them blank.
        If trvMain.Nodes(0).Nodes.Count > 0 AndAlso trvMain.Nodes(0).Nodes(0) Is Nothing = False Then
            trvMain.SelectedNode = trvMain.Nodes(0).Nodes(0)
        End If

        Me.trvMain.Visible = True
        Me.Refresh()
    End Sub
    Private Sub trvMain_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles trvMain.AfterSelect
        Dim myNode As TreeNode = Me.trvMain.SelectedNode
        SetSelectedNode(myNode)
    End Sub
    Private Sub SetImageKey(ByVal inNode As TreeNode)
    End Sub
    ''' <summary>
    ''' Follows a path of node names from inList(inIndex) onward. For {"A","B"} on a node not named
    ''' "A", it finds a direct child named "A" and recurses with index 1. That result is returned
    ''' because 0+1 equals the upper bound. It returns Nothing when the index passes the end or no
    ''' child matches.
    ''' </summary>
    Private Function FindNodeInNodes(ByVal inNode As TreeNode, ByVal inList() As String, ByVal inIndex As Integer) As TreeNode
        'recursivley searches
        If inIndex > inList.GetUpperBound(0) Then Return Nothing
        If inNode.Name = inList(inIndex) Then Return inNode

        Dim t() As TreeNode = inNode.Nodes.Find(inList(inIndex), False)
        If Not t Is Nothing AndAlso t.Length > 0 Then
            Dim tT As TreeNode
            tT = t(0)
            If inIndex >= inList.GetUpperBound(0) Then
                Return tT
            Else
                tT = FindNodeInNodes(tT, inList, inIndex + 1)
                If inIndex + 1 = inList.GetUpperBound(0) Then
                    Return tT
                End If
            End If
        End If
        Return Nothing
    End Function
    Private Sub SetSelectedNode(ByVal tN As TreeNode)
        ' A missing node or an empty Tag keeps the previous component on display.
        If tN Is Nothing Then Exit Sub
        Dim myObject As Object = tN.Tag
        If myObject Is Nothing Then Exit Sub
        Try
            ' TryCast gives Nothing for tags that are not components, so m_SelNode and the grid
            ' keep their old values.
            m_DataObject = TryCast(myObject, cBridgeComponent)
            If m_DataObject Is Nothing = False Then
                m_SelNode = tN
                InitializeObjectDisplay()
                ' Maps ImageName to a bundled large picture. A name with no case here leaves the
                ' previous picture in place, while its visibility was already set from whether
                ' ImageName is empty.
                Select Case m_DataObject.ImageName
                    Case "Cables_Fan"
                        Me.piMain.Image = My.Resources.Cables_Fan_Big
                    Case "Cables_Harp"
                        Me.piMain.Image = My.Resources.Cables_Harp_Big
                    Case "Cables_Harp_Big_left"
                        Me.piMain.Image = My.Resources.Cables_Harp_Big_left
                    Case "Cables_Harp_Big_Right"
                        Me.piMain.Image = My.Resources.Cables_Harp_Big_Right
                    Case "Cables_Harp_Left"
                        Me.piMain.Image = My.Resources.Cables_Harp_Left_Big
                    Case "Cables_Harp_Right"
                        Me.piMain.Image = My.Resources.Cables_Harp_Right_Big
                    Case "Cables_Paralle"
                        Me.piMain.Image = My.Resources.Cables_Parallel_Big
                    Case "Cable_Stayed_Two_Tower"
                        Me.piMain.Image = My.Resources.Cable_Stayed_Two_Tower
                    Case "Deck_Girder"
                        Me.piMain.Image = My.Resources.Deck_Girder_Big
                    Case "Deck_Single_Box"
                        Me.piMain.Image = My.Resources.Deck_Single_Box_Big
                    Case "Deck_Truss_Big"
                        Me.piMain.Image = My.Resources.Deck_Truss_Big
                    Case "Double_Cell_Box"
                        Me.piMain.Image = My.Resources.Double_Cell_Box
                    Case "Double_Cell_Box2"
                        Me.piMain.Image = My.Resources.Double_Cell_Box2
                    Case "Footing_Pile_Group"
                        Me.piMain.Image = My.Resources.Footing_Pile_Group_Big
                    Case "Footing_Single"
                        Me.piMain.Image = My.Resources.Footing_Single_Big
                    Case "Pylon_A"
                        Me.piMain.Image = My.Resources.Pylon_A_Big
                    Case "Pylon_Delta"
                        Me.piMain.Image = My.Resources.Pylon_Delta_Big
                    Case "Pylon_H"
                        Me.piMain.Image = My.Resources.Pylon_H_Big
                    Case "Pylon_Single"
                        Me.piMain.Image = My.Resources.Pylon_Single_Big
                End Select

            End If

        Catch ex As Exception

        End Try
    End Sub
    Private Sub InitializeObjectDisplay()
        'set up property grid

        Me.pgMain.SelectedObject = m_DataObject
        With m_DataObject
            ' This second assignment replaces the first, so the grid ends up editing the
            ' component's first sub-property object, which must exist.
            Me.pgMain.SelectedObject = .SubPropertyObjects(0)
        End With

        If m_DataObject.ImageName <> "" Then
            piMain.Visible = True
        Else
            piMain.Visible = False
        End If

        Dim x(0) As String
        Select Case ""
            Case "cGirderSlabDeck"
                x = New String() {"Concrete Girder-Slab", "Concrete Box Girder", "Steel Box Girder"}
            Case "cBridgePier"
                x = New String() {"Single Pier", "2-Pier Frame"}
            Case "cPylonHFrame"
                x = New String() {"Single Column", "A-Frame", "H-Frame", "Diamond Frame"}

            Case "cPylonAFrame"
                x = New String() {"Single Column", "A-Frame", "H-Frame", "Diamond Frame"}

            Case "cPileGroup"
                x = New String() {"Fixed", "Footing", "Pile Group", "Pile Group - Raked"}
            Case "cFooting"
                x = New String() {"Fixed", "Footing", "Pile Group", "Pile Group - Raked"}

            Case "cStayCablePattern"
                x = New String() {"Fan", "Parallel", "Harp"}
        End Select
        Me.Refresh()

    End Sub
    Private Sub fComponentDetails_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The tree is built here rather than in the constructor so the caller can set BridgeModel
        ' after creating the form.
        InitializeTreeView()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub pgMain_PropertyValueChanged(ByVal s As System.Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles pgMain.PropertyValueChanged
        ' The grid is redrawn after each edit so values that depend on the changed property are
        ' shown again.
        pgMain.Refresh()
    End Sub

End Class
