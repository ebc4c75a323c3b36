Namespace Gr3D
''' <summary>
''' Defines a segmented strip. The width is defined at the start and end point of the segment.
''' The width can be a specified distance, or a ratio multiplied by another
''' specified distance.
''' </summary>
''' <remarks></remarks>
Public Structure sGMStripSegment
#Region "Properties"
    ''' <summary>
    ''' The four widths are plain lengths. Move and Rotate leave them as they are, and only Scale
    ''' changes them.
    ''' </summary>
    Public StartPt As sGMPoint
    Public StartWL As Double
    Public StartWR As Double
    Public EndPt As sGMPoint
    Public EndWL As Double
    Public EndWR As Double
    Public Params As Common.sParameterInTextSet

#End Region

#Region "Methods"
    ''' <summary>
    ''' Move the polygon by the input ammount
    ''' </summary>
    ''' <param name="inDx">Ammount the polygon is moved in the X direction</param>
    ''' <param name="inDy">Ammount the polygon is moved in the Y direction</param>
    ''' <param name="inDz">Ammount the polygon is moved in the Z direction</param>
    ''' <remarks></remarks>
    Public Sub Move(ByVal inDx As Double, ByVal inDy As Double, ByVal inDz As Double)
        ' Both ends move by the same amount, so the widths still apply unchanged.
        Me.StartPt.Move(inDx, inDy, inDz)
        Me.EndPt.Move(inDx, inDy, inDz)

    End Sub
    ''' <summary>
    ''' Rotates the polygon by the input angle
    ''' about the input axis
    ''' </summary>
    ''' <param name="inAxis"></param>
    ''' <param name="inAngle"></param>
    ''' <remarks></remarks>
    Public Sub Rotate(ByVal inAxis As Gr3D.eAxisDirections, ByVal inAngle As Double)
        Me.StartPt.Rotate(inAxis, inAngle)
        Me.EndPt.Rotate(inAxis, inAngle)

    End Sub
    Public Sub Rotate(ByVal inAxis As Gr3D.eAxisDirections, ByVal inCX As Double, ByVal inCY As Double)
        Me.StartPt.Rotate(inAxis, inCX, inCY)
        Me.EndPt.Rotate(inAxis, inCX, inCY)

    End Sub

    ''' <summary>
    ''' One factor applies to points and widths alike, about the origin. A width of 0.5 with inS = 2
    ''' becomes 1.
    ''' </summary>
    Public Sub Scale(ByVal inS As Double)
        Me.StartPt.Scale(inS, inS, inS)
        Me.EndPt.Scale(inS, inS, inS)

        Me.StartWL *= inS
        Me.StartWR *= inS
        Me.EndWL *= inS
        Me.EndWR *= inS
    End Sub

#End Region


End Structure
End Namespace
