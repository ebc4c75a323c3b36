' Shows a bridge model as a tree in a dialog, lets the user pick one of its components, edits that
' component in a property grid and shows a picture that goes with it. On Load the tree is built
' from the model assigned through BridgeModel, so that property must be set before the form is
' shown. Selecting a node goes through AfterSelect to SetSelectedNode, which keeps the node's tag
' as the current component only when it is a cBridgeComponent, then refills the grid and the
' picture. Editing a value in the grid recomputes the browsable properties and redraws the
' picture. OK and Cancel set DialogResult before closing.
Imports ZENLELIX.ZenvoTia
Imports System.Windows.Forms
Imports System.Resources
Public Class fComponentDetails
    Inherits Form
    Private m_Model As cObjectsModel
    ''' <summary>
    ''' Holds the model the tree is built from; InitializeTreeView reads m_Model on Load without a
    ''' null check, so this must be assigned before the dialog is shown.
    ''' </summary>
    Public Property BridgeModel As cObjectsModel
        Get
            BridgeModel = m_Model
        End Get
        Set(value As cObjectsModel)
            m_Model = value
        End Set
    End Property
    Private m_SelectedPath As String

    Private Sub InitializeTreeView()
        ' The tree stays hidden while nodes are added so it is not drawn half-built; it is shown
        ' again at the end of this method.
        trvMain.Visible = False
        Me.Refresh()

        ' Initialize the Tree.
        Dim tN As TreeNode
        ' The root keeps the model in Tag and its name in Name, so both a search by name and a
        ' lookup by tag can reach it.
        tN = trvMain.Nodes.Add(m_Model.Name)
        tN.Tag = m_Model
        tN.Name = m_Model.Name

        m_Model.UpdateTreeView(tN, True)
        SetImageKey(tN)
        tN.ImageKey = "Library"
        tN.Expand()

        ' Check for Nodes.
        If trvMain.Nodes.Item(0).Nodes.Count > 0 Then
            trvMain.SelectedNode = trvMain.Nodes.Item(0).Nodes.Item(0)

        End If
        trvMain.Visible = True
        Me.Refresh()
    End Sub
    Private m_SelNode As TreeNode
    ''' <summary>
    ''' Every selection, whether by the user or by code, goes through SetSelectedNode.
    ''' </summary>
    Private Sub trvMain_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles trvMain.AfterSelect

        Dim t As TreeNode
        t = trvMain.SelectedNode
        SetSelectedNode(t)
    End Sub

    Private Sub SetImageKey(inNode As TreeNode)

    End Sub
    ''' <summary>
    ''' Follows a path of node names one level per call. Trace: root "Bridge", list
    ''' {"Deck","Girder"}, index 0. "Bridge" does not equal "Deck", so "Deck" is found among the
    ''' root's children. Index 0 is below the upper bound 1, so the search recurses into Deck with
    ''' index 1, finds "Girder" and returns it. If the starting node's own name equals the current
    ''' entry, that node is returned at once without going deeper. An entry that is not found, or an
    ''' index past the end, gives Nothing.
    ''' </summary>
    Private Function FindNodeInNodes(inNode As TreeNode, inList As String(), inIndex As Integer) As TreeNode
        If inIndex > inList.GetUpperBound(0) Then Return Nothing
        If inNode.Name = inList(inIndex) Then Return inNode
        ' False limits the search to direct children; when names repeat, only the first match is
        ' followed.
        Dim rBN() As TreeNode = inNode.Nodes.Find(inList(inIndex), False)
        If rBN.Length > 0 Then
            Dim rN As TreeNode = rBN(0)
            If inIndex >= inList.GetUpperBound(0) Then Return rN
            rN = FindNodeInNodes(rN, inList, inIndex + 1)
            Return rN
        End If
        Return (Nothing)
    End Function
    Private m_DataObject As cBridgeComponent
    ''' <summary>
    ''' A node whose Tag is Nothing or is not a cBridgeComponent leaves the previous selection and
    ''' display unchanged.
    ''' </summary>
    Private Sub SetSelectedNode(tN As TreeNode)
        If Not (tN Is Nothing) Then
            Dim eo As Object = tN.Tag
            If eo Is Nothing Then Exit Sub
            Try
                m_DataObject = TryCast(eo, cBridgeComponent)
                If m_DataObject IsNot Nothing Then
                    m_SelNode = tN
                    InitializeObjectDisplay()
                    UpdateImage()
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Maps the component's ImageName to the embedded resource of the same name. A name with no
    ''' matching case leaves the previous picture in place, and any exception is caught here, so
    ''' image loading never interrupts selection.
    ''' </summary>
    Private Sub UpdateImage()
        Try
            If m_DataObject IsNot Nothing Then
                Dim cs As String = m_DataObject.ImageName

                Select Case cs
                    Case "Cables_Fan_Left"
                        piMain.Image = My.Resources.Cables_Fan_Left
                    Case "Cables_Fan_Right"
                        piMain.Image = My.Resources.Cables_Fan_Right
                    Case "Cables_Harp_Left"
                        piMain.Image = My.Resources.Cables_Harp_Left
                    Case "Cables_Harp_Right"
                        piMain.Image = My.Resources.Cables_Harp_Right
                    Case "Cables_Parallel_Left"
                        piMain.Image = My.Resources.Cables_Parallel_Left
                    Case "Cables_Parallel_Right"
                        piMain.Image = My.Resources.Cables_Parallel_Right
                    Case "Cable_Stayed_Two_Tower_Fan"
                        piMain.Image = My.Resources.Cable_Stayed_Two_Tower_Fan

                    Case "Cable_Stayed_Two_Tower_Harp"
                        piMain.Image = My.Resources.Cable_Stayed_Two_Tower_Harp
                    Case "Cable_Stayed_Two_Tower_Parallel"
                        piMain.Image = My.Resources.Cable_Stayed_Two_Tower_Parallel
                    Case "Deck_Girder"
                        piMain.Image = My.Resources.Deck_Girder
                    Case "Deck_Single_Box"
                        piMain.Image = My.Resources.Deck_Single_Box
                    Case "Footing_Pile_Group"
                        piMain.Image = My.Resources.Footing_Pile_Group

                    Case "Footing_Single"
                        piMain.Image = My.Resources.Footing_Single

                    Case "Pylon_A"
                        piMain.Image = My.Resources.Pylon_A

                    Case "Pylon_Diamond"
                        piMain.Image = My.Resources.Pylon_Diamond
                    Case "Pylon_H"
                        piMain.Image = My.Resources.Pylon_H
                    Case "Pylon_Single"
                        piMain.Image = My.Resources.Pylon_Single
                    Case "Pier_Hollow_Circle"
                        piMain.Image = My.Resources.Pier_Hollow_Circle
                    Case "Pier_Hollow_Rectangle"
                        piMain.Image = My.Resources.Pier_Hollow_Rectangle
                    Case "Pier_Solid_Circle"
                        piMain.Image = My.Resources.Pier_Solid_Circle
                    Case "Pier_Solid_Rectangle"
                        piMain.Image = My.Resources.Pier_Solid_Rectangle
                    Case "Joint_Fixed"
                        piMain.Image = My.Resources.Joint_Fixed
                    Case "Joint_Hinge"
                        piMain.Image = My.Resources.Joint_Hinge
                    Case "Joint_Roller"
                        piMain.Image = My.Resources.Joint_Roller
                    Case "Joint_Free"
                        piMain.Image = My.Resources.Joint_Free
                    Case "Joints"
                        piMain.Image = My.Resources.Joints

                End Select

            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The grid ends up editing the component's first sub-property object, so SubPropertyObjects
    ''' must hold at least one entry. The picture box is hidden when ImageName is empty.
    ''' </summary>
    Private Sub InitializeObjectDisplay()
        pgMain.SelectedObject = m_DataObject
        With m_DataObject
            pgMain.SelectedObject = .SubPropertyObjects(0)
            If .ImageName = "" Then
                piMain.Visible = False
            Else
                piMain.Visible = True
            End If
            Dim TypesAry(0) As String
            Dim objTypeName As String = ""

            Select Case objTypeName
                Case "cGirderSlabDeck"
                    TypesAry = New String() {"Concrete Girder-Slab", "Concrete Box Girder", "Steel Box Girder"}
                Case "cBridgePier"
                    TypesAry = New String() {"Single Pier", "2-Pier Frame"}
                Case "cPylonHFrame"
                    TypesAry = New String() {"Single Column", "A-Frame", "H-Frame", "Diamond Frame"}
                Case "cPylonAFrame"
                    TypesAry = New String() {"Single Column", "A-Frame", "H-Frame", "Diamond Frame"}
                Case "cPileGroup"
                    TypesAry = New String() {"Fixed", "Footing", "Pile Group", "Pile Group - Raked"}
                Case "cFooting"
                    TypesAry = New String() {"Fixed", "Footing", "Pile Group", "Pile Group - Raked"}
                Case "cStayCablePattern"
                    TypesAry = New String() {"Fan", "Parallel", "Harp"}
            End Select
            Me.Refresh()



        End With
    End Sub

    ''' <summary>
    ''' Building the tree here also selects the first component, which fills the grid and picture.
    ''' </summary>
    Private Sub fComponentDetails_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.InitializeTreeView()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Setting DialogResult before Close lets the caller of ShowDialog tell OK from Cancel.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' A changed value can change which other properties apply, so the sub-object recomputes its
    ''' browsable set and the grid is refreshed to show or hide them. UpdateImage then runs again so
    ''' the picture follows the component's current ImageName.
    ''' </summary>
    Private Sub pgMain_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles pgMain.PropertyValueChanged

        m_DataObject.SubPropertyObjects(0).UpdateBrowsableProperties()
        pgMain.Refresh()
        UpdateImage()
    End Sub


End Class
