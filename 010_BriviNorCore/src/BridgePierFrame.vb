' Describes a pier frame made of a column group and a foundation group, placed by a rotation about
' Z (AngleAboutZ) and then a shift by X0, Y0, Z0. GetTriangles collects display triangles from
' both groups and applies that placement. GetModelForSAP fills m_Objects from the foundation
' alone, then calls the frame, shell, restraint and cable getters, which apply the same placement.
' Stage-group names met along the way build up in m_Groups through UpdateGroupList and become
' construction-sequence groups at the end. Only the placement values go to and come from XML.
Imports System.ComponentModel
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Gr3D
Imports BelvoTec
Imports ZENLELIX.NAUtil.Gr2D
Imports ZENLELIX.OpenSTAAD

Public Class BridgePierFrame
    Inherits cObjectsModel

    ''' <summary>
    ''' Cloned on copy and used for bounds and display triangles, but GetModelForSAP does not pass
    ''' it to the analysis model.
    ''' </summary>
    Public Columns As ColumnGroup
    ''' <summary>
    ''' Cloned on copy; it is the only source of objects for GetModelForSAP and the only group given
    ''' a tree-view node.
    ''' </summary>
    Public Foundation As FoundationGroup
    Public PierFrameType As Templates
    Public ImageName As String

    ''' <summary>
    ''' Filled by GetModelForSAP and read by the Get*ForSAP getters; it stays Nothing until
    ''' GetModelForSAP has run, so those getters need that call first.
    ''' </summary>
    Private m_Objects As cBridgeComponents
    ''' <summary>
    ''' Distinct stage-group names gathered while frames, shells and cables are collected;
    ''' GetModelForSAP replaces it, so names from an earlier build do not carry over.
    ''' </summary>
    Private m_Groups As List(Of cStageGroup)
    Private m_Frames As cSAPFrames

    Public X0 As Double
    Public Y0 As Double
    Public Z0 As Double
    ''' <summary>
    ''' Degrees about Z, passed through xApp.DegToRad before the rotation matrix is built; at 0 the
    ''' rotation step is skipped everywhere.
    ''' </summary>
    Public AngleAboutZ As Double

    Friend Function GetGraphicModelFlatedBottom() As cGraphicModel

        Dim outGraphics As New cGraphicModel()

        Return outGraphics

    End Function


#Region " Constructors "

    Public Sub New()
        Me.New(True)
    End Sub

    Public Sub New(ByVal DoInitialize As Boolean)
        MyBase.New(False)
        If DoInitialize Then Initialize()
    End Sub

    Public Sub New(ByVal value As BridgePierFrame)
        MyBase.New(False)
        InitializeMeFrom(value)
    End Sub

    ''' <summary>
    ''' A BridgePierFrame source has both groups cloned rather than shared, and its type, image and
    ''' placement copied. Any other input, including Nothing, gets the default name instead.
    ''' m_Objects and m_Groups are not copied; GetModelForSAP rebuilds them.
    ''' </summary>
    Protected Overrides Sub InitializeMeFrom(ByVal inValue As cModelBase)
        MyBase.InitializeMeFrom(inValue)

        Dim isDefault As Boolean = True

        If inValue IsNot Nothing Then
            Dim MyValue As BridgePierFrame
            MyValue = TryCast(inValue, BridgePierFrame)
            If MyValue IsNot Nothing Then
                isDefault = False

                If MyValue.Columns IsNot Nothing Then
                    ' ColumnGroup.Clone drops Nothing and dead columns, so the copy can hold fewer
                    ' columns than the source.
                    Columns = MyValue.Columns.Clone()

                End If
                If MyValue.Foundation IsNot Nothing Then
                    Foundation = MyValue.Foundation.Clone()

                End If

                PierFrameType = MyValue.PierFrameType
                ImageName = MyValue.ImageName


                X0 = MyValue.X0
                Y0 = MyValue.Y0
                Z0 = MyValue.Z0

                AngleAboutZ = MyValue.AngleAboutZ
            End If
        End If

        If isDefault = True Then
            Name = "Bridge Pier Frame"
            InitializeDefaultValues()

        End If

    End Sub

    Private Sub InitializeDefaultValues()

    End Sub

    Public Overrides Function Clone() As cModelBase
        Return New BridgePierFrame(Me)
    End Function

#End Region

    Protected Overridable Sub CreateMainObjectsFromProperties()

    End Sub
    Public Overridable Sub UpdateMainObjectsFromProperties()

    End Sub

#Region " Treeview "

    ''' <summary>
    ''' Adds one untagged "Foundation" node, plus its children when inAddChildren is True. Columns
    ''' get no node here, and nothing is added when Foundation is Nothing.
    ''' </summary>
    Public Overrides Sub UpdateTreeView(ByVal inNode As System.Windows.Forms.TreeNode, Optional ByVal inAddChildren As Boolean = True)
        Dim newNodeEnd As System.Windows.Forms.TreeNode
        If Foundation IsNot Nothing Then
            newNodeEnd = AddToTreeNode(inNode, "Foundation", "Foundation", Nothing)
            If inAddChildren Then
                Foundation.UpdateTreeView(newNodeEnd, inAddChildren)
            End If
        End If
    End Sub
    Private Function AddToTreeNode(ByVal inNode As System.Windows.Forms.TreeNode, ByVal inName As String, ByVal inText As String, ByVal inTag As Object) As System.Windows.Forms.TreeNode
        Dim AddedNode As System.Windows.Forms.TreeNode = inNode.Nodes.Add(inName, inText)
        AddedNode.Tag = inTag
        Return AddedNode
    End Function

#End Region

    ''' <summary>
    ''' Starts from a new sBounds3D that each group widens by reference. Unlike GetTriangles, no
    ''' rotation or X0/Y0/Z0 offset is applied.
    ''' </summary>
    Public Overrides Function ComputeBounds() As sBounds3D
        ComputeBounds = New sBounds3D
        If Columns IsNot Nothing Then Columns.UpdateBounds(ComputeBounds)
        If Foundation IsNot Nothing Then Foundation.UpdateBounds(ComputeBounds)
    End Function
    Public Function GetTriangles(ByVal inDispSetting As DisplaySettings) As NAUtil.Gr3D.cGMEntities

        ' xApp.MeshTriangleCount is application-wide, so each call resets it before either group
        ' is meshed.
        xApp.MeshTriangleCount = 0

        GetTriangles = New ZENLELIX.NAUtil.Gr3D.cGMEntities
        If Columns IsNot Nothing Then
            Dim tempTriangles As NAUtil.Gr3D.cGMEntities = Columns.GetTriangles(Name, inDispSetting)
            If tempTriangles IsNot Nothing Then
                For i As Integer = 0 To tempTriangles.Count()
                    If tempTriangles(i) IsNot Nothing Then
                        GetTriangles.Add(tempTriangles(i))

                    End If
                Next

            End If

        End If
        If Foundation IsNot Nothing Then
            Dim tempTriangles As NAUtil.Gr3D.cGMEntities = Foundation.GetTriangles(Name, inDispSetting)
            If tempTriangles IsNot Nothing Then
                For i As Integer = 0 To tempTriangles.Count()
                    If tempTriangles(i) IsNot Nothing Then
                        GetTriangles.Add(tempTriangles(i))


                    End If
                Next

            End If

        End If


        If Me.AngleAboutZ <> 0 Then
            Dim tempMat As sMatrix = sMatrix.RotationZ(xApp.DegToRad(Me.AngleAboutZ))

            GetTriangles.Transform(tempMat)

        End If

        ' Moving comes after rotating, so the offset itself is never turned. With AngleAboutZ = 90
        ' and X0 = 10, geometry first turns about the origin and then shifts 10 along X. Moving
        ' first would also swing the 10-unit offset around Z.
        GetTriangles.Move(Me.X0, Me.Y0, Me.Z0)

    End Function

    ''' <summary>
    ''' Resets m_Objects and m_Groups and fills m_Objects from Foundation only. The property
    ''' containers are created before the getters run, since those getters receive tempModel and the
    ''' shell getter looks properties up in it. Groups are requested last because GetGroupsForSAP
    ''' reads the names the frame, shell and cable getters added to m_Groups.
    ''' </summary>
    Public Overridable Function GetModelForSAP(inOpts As sSAPMeshOptions, _
                                               Optional inZenleLixSapModel As BelvoTec.cSapModel = Nothing, _
                                               Optional inGlobal As Boolean = False) As cSapModel
        m_Objects = New cBridgeComponents
        m_Groups = New List(Of cStageGroup)

        If Foundation IsNot Nothing Then
            For i As Integer = 0 To Foundation.Count - 1
                m_Objects.Add(Foundation(i))
            Next
        End If

        Dim tempModel As New cSapModel
        tempModel.AddStandardMaterials(inZenleLixSapModel)
        tempModel.FrameProps = New cSAPFrameProps
        tempModel.CableProps = New cSAPCableProps
        tempModel.AreaProps = New cSAPAreaProps

        tempModel.Frames = GetFrameObjectsForSAP(inOpts, tempModel)
        tempModel.Areas = GetShellObjectsForSAP(inOpts, tempModel)
        tempModel.Restraints = GetRestraintsForSAP(inOpts, tempModel)
        tempModel.Cables = GetCableObjectsForSAP(inOpts, tempModel)

        tempModel.Groups = GetGroupsForSAP(inOpts, tempModel)

        Return tempModel

    End Function

    ''' <summary>
    ''' Joins each object's frames in m_Objects order and registers their group names. It then
    ''' rotates and moves the whole set, as GetTriangles does.
    ''' </summary>
    Public Overrides Function GetFrameObjectsForSAP(ByVal inOpts As sSAPMeshOptions, ByVal inMod As cSapModel) As cSAPFrames


        Dim newFrames As New cSAPFrames

        For i As Integer = 0 To m_Objects.Count - 1

            Dim tempFrames As List(Of cSAPFrame)
            tempFrames = m_Objects(i).GetFrameObjects(inOpts, inMod)

            If tempFrames.Count > 0 Then
                For f As Integer = 0 To tempFrames.Count - 1
                    newFrames.Add(tempFrames(f))
                    Me.UpdateGroupList(tempFrames(f).Groups)

                Next

            End If

        Next

        If Me.AngleAboutZ <> 0 Then
            Dim tempMat As sMatrix = sMatrix.RotationZ(xApp.DegToRad(Me.AngleAboutZ))

            newFrames.Transform(tempMat)

        End If

        newFrames.Move(Me.X0, Me.Y0, Me.Z0)

        Return newFrames

    End Function

    Public Overrides Function GetShellObjectsForSAP(ByVal inOpts As sSAPMeshOptions, ByVal inMod As cSapModel) As cSapAreas

        Dim newShells As New cSapAreas
        For i As Integer = 0 To m_Objects.Count - 1

            Dim tempShells As cSapAreas
            tempShells = m_Objects(i).GetShellObjects(inOpts, inMod)

            If tempShells.Count > 0 Then
                For s As Integer = 0 To tempShells.Count - 1
                    ' Each shell's AreaProp is looked up in inMod from its MatGUID and Thickness
                    ' before the shell is added.
                    tempShells(s).AreaProp = inMod.GetShellProperty(tempShells(s).MatGUID, tempShells(s).Thickness)
                    newShells.Add(tempShells(s))
                    UpdateGroupList(tempShells(s).Groups)

                Next

            End If

        Next

        If Me.AngleAboutZ <> 0 Then
            Dim tempMat As sMatrix = sMatrix.RotationZ(xApp.DegToRad(Me.AngleAboutZ))

            newShells.Transform(tempMat)

        End If

        newShells.Move(Me.X0, Me.Y0, Me.Z0)

        Return newShells

    End Function
    ''' <summary>
    ''' Same gathering as the frames; cable group names also go into m_Groups.
    ''' </summary>
    Public Overrides Function GetCableObjectsForSAP(ByVal inOpts As sSAPMeshOptions, ByVal inMod As cSapModel) As cSAPCables

        Dim newCable As New cSAPCables
        For i As Integer = 0 To m_Objects.Count - 1

            Dim tempCables As List(Of cSAPCable)
            tempCables = m_Objects(i).GetCableObjects(inOpts, inMod)

            If tempCables.Count > 0 Then
                For c As Integer = 0 To tempCables.Count - 1
                    newCable.Add(tempCables(c))
                    Me.UpdateGroupList(tempCables(c).Groups)

                Next

            End If

        Next

        If Me.AngleAboutZ <> 0 Then
            Dim tempMat As sMatrix = sMatrix.RotationZ(xApp.DegToRad(Me.AngleAboutZ))

            newCable.Transform(tempMat)

        End If

        newCable.Move(Me.X0, Me.Y0, Me.Z0)

        Return newCable


    End Function

    ''' <summary>
    ''' Same gathering and placement as the other getters, but this one leaves m_Groups unchanged.
    ''' </summary>
    Public Overrides Function GetRestraintsForSAP(ByVal inOpts As sSAPMeshOptions, ByVal inMod As cSapModel) As cSAPRestraints

        Dim newRestraint As New cSAPRestraints
        For i As Integer = 0 To m_Objects.Count - 1

            Dim tempRestraints As List(Of cSAPRestraint)
            tempRestraints = m_Objects(i).GetRestraints(inOpts, inMod)

            If tempRestraints.Count > 0 Then
                For s As Integer = 0 To tempRestraints.Count - 1
                    newRestraint.Add(tempRestraints(s))

                Next

            End If

        Next

        If Me.AngleAboutZ <> 0 Then
            Dim tempMat As sMatrix = sMatrix.RotationZ(xApp.DegToRad(Me.AngleAboutZ))

            newRestraint.Transform(tempMat)

        End If

        newRestraint.Move(Me.X0, Me.Y0, Me.Z0)

        Return newRestraint


    End Function
    ''' <summary>
    ''' Makes one construction-sequence cSAPGroup per collected name, in first-seen order; with no
    ''' names collected the result is empty.
    ''' </summary>
    Public Overrides Function GetGroupsForSAP(ByVal inOpts As sSAPMeshOptions, ByVal inMod As cSapModel) As cSAPGroups

        Dim newCSAPGroup As New cSAPGroups

        For i As Integer = 0 To m_Groups.Count - 1
            Dim groupProp As New cSAPGroup(m_Groups(i).Name, GroupRepresentations.ConstructionSequance)
            newCSAPGroup.Add(groupProp)

        Next

        Return newCSAPGroup

    End Function

    ''' <summary>
    ''' Adds each name from inID not already held as a group Name, so m_Groups keeps no duplicates;
    ''' a Nothing list is ignored. For example, frame groups {"A","B"} then shell groups {"B","C"}
    ''' leave A, B, C. Each name is checked by a linear scan.
    ''' </summary>
    Private Sub UpdateGroupList(ByVal inID As List(Of String))

        If inID IsNot Nothing Then
            For Each gId As String In inID
                Dim blFound As Boolean = False
                For i As Integer = 0 To m_Groups.Count - 1

                    If gId = m_Groups(i).Name Then
                        blFound = True
                        Exit For

                    End If

                Next

                If blFound = False Then
                    Dim gr As New cStageGroup(gId)

                    m_Groups.Add(gr)

                End If

            Next

        End If

    End Sub


    Public Overridable Sub FromBridgeFoundationProperty(ByVal obj As BridgeFoundationProperty)


    End Sub

    Public Overridable Function ToBridgeFoundationProperty() As BridgeFoundationProperty


    End Function

    Public Overridable Sub UpdateWithConnectionPoints(ByVal pts As List(Of sPoint2D), ByVal refPt As sPoint2D)


    End Sub

#Region " Display Properties "

    ''' <summary>
    ''' The getter returns a new one-item list wrapping SubPropertyObject(), which is Nothing unless
    ''' overridden. Assignments are discarded.
    ''' </summary>
    <Browsable(False)> _
    Public Overrides Property SubPropertyObjects As System.Collections.Generic.List(Of cSubProperyObject)
        Get
            Return New List(Of cSubProperyObject)(New cSubProperyObject() {SubPropertyObject()})
        End Get
        Set(value As System.Collections.Generic.List(Of cSubProperyObject))
        End Set
    End Property

    Public Overridable Function SubPropertyObject() As cSubProperyObject
        Return Nothing
    End Function

#End Region


    ''' <summary>
    ''' Writes only X0, Y0, Z0 and AngleAboutZ, one tab deeper than the node tags; AngleAboutZ alone
    ''' gets the "Angle" argument. Columns, foundation and ImageName are not stored here.
    ''' </summary>
    Public Overridable Sub AddToXMLStream(ByVal inStream As cXMLStream, ByVal inTag As String, ByVal inTab As String)

        inStream.WriteNodeStart(inTag, inTab)

        With inStream
            .WriteValueLine("X0", Me.X0, inTab & inStream.Tab)
            .WriteValueLine("Y0", Me.Y0, inTab & inStream.Tab)
            .WriteValueLine("Z0", Me.Z0, inTab & inStream.Tab)

            .WriteValueLine("AngleAboutZ", Me.AngleAboutZ, inTab & inStream.Tab, "Angle")

            .WriteNodeEnd(inTag, inTab)
        End With

    End Sub

    ''' <summary>
    ''' Reads until inEndTag or end of stream. Unknown tags are skipped and absent ones keep their
    ''' current values. Stopping at inEndTag leaves the stream just past this block for the caller.
    ''' </summary>
    Public Overridable Sub ExtractFromXMLStream(ByVal inStream As cXMLStream, ByVal inEndTag As String)

        While inStream.EOF = False

            inStream.ReadNextLine()
            Dim tagText As String = inStream.TagText

            Select Case tagText
                Case "X0"
                    X0 = inStream.ValDouble
                Case "Y0"
                    Y0 = inStream.ValDouble
                Case "Z0"
                    Z0 = inStream.ValDouble

                Case "AngleAboutZ"
                    AngleAboutZ = inStream.ValDouble

                Case inEndTag
                    Exit While

            End Select

        End While


    End Sub

End Class
