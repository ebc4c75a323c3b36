' Members of ZENLELIX.NAUtil that the template library (001 + 007 ExtendedTemplates) uses.
Namespace Gr3D

    Partial Public Class cGMEntities
        ''' <summary>
        ''' Places entities built along local Z from the origin on the line from inP1 to inP2: local Z
        ''' turns to the line's direction and the origin moves to inP1.
        ''' </summary>
        Public Sub AlignWithLine(ByVal inP1 As sPoint3D, ByVal inP2 As sPoint3D)
            Dim refLine As New sLine3D(inP1, inP2)
            For i As Integer = 1 To Count()
                If Items(i) IsNot Nothing Then Items(i).AlignFromOriginToLine(refLine)
            Next
        End Sub
    End Class

    Partial Public Class cGMTriangle
        ''' <summary>The unit normal of the face with its corners taken counter-clockwise (Pt1, Pt2, Pt3).</summary>
        Public Function ComputeNormalCCW() As sVector3
            Return mVectors3.PlaneNormal(Pt1, Pt2, Pt3, True)
        End Function
    End Class

End Namespace

Namespace Gr3D
    Partial Public Class cGMLine
        ''' <summary>A line with both ends at the origin, to be set through Pt1 and Pt2.</summary>
        Public Sub New()
            Me.New(New sPoint3D(0, 0, 0), New sPoint3D(0, 0, 0), "")
        End Sub
    End Class
End Namespace
