' Holds a pier's columns as a list and passes tree-view, bounds and meshing requests to each
' column that is not Nothing. Clone copies only live columns, GetTriangles tags all it gathers
' with COLUMN, and the XML methods write an empty node and skip past one.
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Gr3D
Imports BelvoTec
Imports ZENLELIX.NAUtil.Gr2D

Public Class ColumnGroup
    Inherits List(Of ColumnBase)
    Public Overridable Function SubPropertyObject() As cSubProperyObject
        Return Nothing
    End Function
    ''' <summary>
    ''' Keeps only entries that are not Nothing and whose Alive is True, cloning each one, so
    ''' indices can shift. [A, Nothing, B (not alive), C] gives [A', C'].
    ''' </summary>
    Public Function Clone() As ColumnGroup
        Dim outColumn As New ColumnGroup
        For i As Integer = 0 To Me.Count - 1
            If MyBase.Item(i) IsNot Nothing AndAlso MyBase.Item(i).Alive Then
                outColumn.Add(CType(MyBase.Item(i).Clone(), ColumnBase))
            End If
        Next
        Return outColumn
    End Function
    Public Sub UpdateTreeView(ByVal inNode As System.Windows.Forms.TreeNode, Optional ByVal inAddChildren As Boolean = True)
        Dim newNodeEnd As System.Windows.Forms.TreeNode
        For i As Integer = 0 To Me.Count - 1
            If MyBase.Item(i) IsNot Nothing Then
                ' Each node is keyed and labelled by the column's Name and tagged with the column
                ' itself, so a selected node leads back to its object.
                newNodeEnd = AddToTreeNode(inNode, MyBase.Item(i).Name, MyBase.Item(i).Name, MyBase.Item(i))
                If inAddChildren Then
                    MyBase.Item(i).UpdateTreeView(newNodeEnd, inAddChildren)
                End If
            End If
        Next
    End Sub

    Private Function AddToTreeNode(ByVal inNode As System.Windows.Forms.TreeNode, ByVal inName As String, ByVal inText As String, ByVal inTag As Object) As System.Windows.Forms.TreeNode
        Dim AddedNode As System.Windows.Forms.TreeNode = inNode.Nodes.Add(inName, inText)
        AddedNode.Tag = inTag
        Return AddedNode
    End Function

    ''' <summary>
    ''' inB is passed by reference so every column widens the same bounds; an empty list leaves it
    ''' as given.
    ''' </summary>
    Public Sub UpdateBounds(ByRef inB As sBounds3D)


        For i As Integer = 0 To Me.Count - 1
            If MyBase.Item(i) IsNot Nothing Then MyBase.Item(i).UpdateBounds(inB)
        Next
    End Sub

    Public Function GetTriangles(ByVal inParentID As String, ByVal inDispSetting As DisplaySettings) As cGMEntities
        GetTriangles = New cGMEntities

        For i As Integer = 0 To Me.Count - 1
            If MyBase.Item(i) IsNot Nothing Then
                Dim tempGMEntities As cGMEntities
                tempGMEntities = MyBase.Item(i).GetTriangles(inParentID, inDispSetting)
                ' Every entity a column returns gets the display tag COLUMN before it is added.
                tempGMEntities.AssignDispTag("COLUMN")

                If tempGMEntities IsNot Nothing Then
                    For t As Integer = 0 To tempGMEntities.Count()
                        If tempGMEntities(t) IsNot Nothing Then GetTriangles.Add(tempGMEntities(t))
                    Next
                End If
            End If
        Next
    End Function

    Public Overridable Sub AddToXMLStream(ByVal inStream As cXMLStream, ByVal inTag As String, ByVal inTab As String)

        inStream.WriteNodeStart(inTag, inTab)

        inStream.WriteNodeEnd(inTag, inTab)
    End Sub
    ''' <summary>
    ''' Reads and discards lines up to inEndTag so the caller's stream stays aligned; no column data
    ''' is read back.
    ''' </summary>
    Public Overridable Sub ExtractFromXMLStream(ByVal inStream As cXMLStream, ByVal inEndTag As String)

        While inStream.EOF = False

            inStream.ReadNextLine()
            Dim tagText As String = inStream.TagText

            Select Case tagText
                Case inEndTag
                    Exit While
            End Select
        End While
    End Sub
End Class
