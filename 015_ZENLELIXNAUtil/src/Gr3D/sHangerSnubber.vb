' Builds the mesh of a snubber made of a hanger rod running from Pt1 along the Pt1-to-Pt2
' direction, with an optional pipe clamp at Pt1 whose axis runs toward Pt3. GetLocalMesh places
' the clamp, starts the rod on the clamp's outer face, and adds a drum and piston as cylinders
' when the span is long enough. The result is already in global coordinates, so GetGlobalMesh
' returns it unchanged. The method lowers Pt2 for the rod geometry and restores it before
' returning.
Namespace Gr3D
''' <summary>
''' 3D hanger snubber data structure
''' </summary>
''' <remarks></remarks>
Public Structure sHangerSnubber

    Public PipeDia As Double
    Public RodDia As Double
    Public DrumDia As Double
    Public DrumLength As Double
    Public PistonDia As Double
    Public PistonLength As Double
    Public ClampWidth As Double
    Public ClampTh As Double
    Public HasRing As Boolean
    Public ShowClamp As Boolean
    Public Pt1 As sPoint3D
    Public Pt2 As sPoint3D
    Public Pt3 As sPoint3D
    Public Offset1 As Double
    Public Offset2 As Double

    Public Params As Common.sParameterInTextSet

    Public Sub New(inRodDia As Double, inPipeDia As Double, inDrumDia As Double, inDrumLength As Double, inPistonDia As Double, inPistonLength As Double, inClampW As Double, inClampT As Double, inPt1 As sPoint3D, inPt2 As sPoint3D, inPt3 As sPoint3D)
        RodDia = inRodDia
        Pt1 = inPt1
        Pt2 = inPt2
        Pt3 = inPt3
        PipeDia = inPipeDia
        ClampWidth = inClampW
        ClampTh = inClampT
        DrumDia = inDrumDia
        DrumLength = inDrumLength
        PistonDia = inPistonDia
        PistonLength = inPistonLength
        ShowClamp = True
    End Sub

    ''' <summary>
    ''' Direction vector along the local Z axis
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DirVector() As sVector3
        Dim aVec As sVector3
        aVec = sVector3.Subtract(Pt2.ToVector3, Pt1.ToVector3)
        aVec.Normalize()
        Return aVec
    End Function

    Public Function Length() As Double
        Return sVector3.Subtract(Pt2.ToVector3, Pt1.ToVector3).Length
    End Function

    Public Function GetGlobalMesh(inMeshPref As cMeshPreferences) As cGMEntities
        Return GetLocalMesh(inMeshPref)
    End Function

    Public Function GetLocalMesh(inMeshPref As cMeshPreferences) As cGMEntities
        Dim aClampW As Double = ClampWidth * 0.75
        Dim aEnts As New cGMEntities(0)
        ' Pt2 is restored from this copy at the end; any return added before that point would
        ' leave the structure's Pt2 changed.
        Dim aPt2Orig As sPoint3D = Pt2

        ' Spans long enough for the drum get the full snubber. For example, Length 500 with
        ' PipeDia 100 and no offsets gives 450 > 100, while Length 140 gives 90 and falls through
        ' to the rod-only branch.
        If Length() - (Offset1 + Offset2 + PipeDia / 2.0) > PipeDia Then
            Dim aLineXY As New Gr2D.cLine2D(Pt1.ToPoint2D(), Pt3.ToPoint2D())
            Dim aAng As Double = aLineXY.AngleRad()
            ' Rotation about Z by minus the plan angle of the Pt1-to-Pt3 line, applied to the rod
            ' mesh before it is aligned with DirVector.
            Dim aRot As sMatrix = sMatrix.RotationZ(-aAng)

            Dim aPt As sPoint3D = Pt1
            If ShowClamp Then
                Dim aZDir As sVector3 = sVector3.Subtract(Pt3.ToVector3, Pt1.ToVector3)
                aZDir.Normalize()
                Dim aClamp As New sPipeClamp(PipeDia, ClampWidth, ClampTh, aClampW, 0, New sPoint3D(0, 0, 0), New sPoint3D(0, 0, 100))
                Dim aCEnts As cGMEntities = aClamp.GetLocalMesh(inMeshPref)
                ' The rod starts on the clamp: the local Y offset is the pipe radius plus half the
                ' reduced clamp width plus the clamp thickness. This point is then turned with the
                ' clamp onto the Pt1-to-Pt3 axis and moved to Pt1. For example, PipeDia 100,
                ' ClampWidth 40 and ClampTh 5 give 50 + 15 + 5 = 70.
                aPt = New sPoint3D(0, PipeDia / 2.0 + (aClampW / 2) + ClampTh, 0)
                Dim aMatrix As sMatrix = sMatrix.GetMatrixForGlobalZToVector(aZDir)
                aPt.Transform(aMatrix)
                aCEnts.Transform(aMatrix)
                aCEnts.Move(Pt1.X, Pt1.Y, Pt1.Z)
                aPt.Move(Pt1.X, Pt1.Y, Pt1.Z)
                aEnts.Add(aCEnts)
            End If

            ' Pt2 drops by the height that aPt rises above Pt1, so DirVector and the rod length
            ' below are taken from the lowered end.
            Pt2.Move(0, 0, -(aPt.Z - Pt1.Z))
            Dim aH As New sHangerRod(RodDia, Pt1, Pt2, Pt3, 0)
            aH.HasRing = ShowClamp
            Dim aHEnts As cGMEntities = aH.GetLocalMesh(inMeshPref)
            ' Rod length after the adjustment, used to position the drum and piston. For example,
            ' aDZ 400, DrumLength 100 and PipeDia 100 start the drum at 400 - 100 - 10 = 290.
            Dim aDZ As Double = Pt1.DistanceFromPoint(Pt2)
            Dim ad2 As New sCylinder(DrumDia / 2.0, New sPoint3D(0, 0, 0), New sPoint3D(0, 0, DrumLength))
            Dim aD2Ents As cGMEntities = ad2.GetLocalMesh(inMeshPref, 0, 0)
            aD2Ents.Move(0, 0, aDZ - DrumLength - PipeDia / 10.0)
            aHEnts.Add(aD2Ents)
            Dim ad3 As New sCylinder(PistonDia / 2.0, New sPoint3D(0, 0, aDZ - DrumLength - PistonLength), New sPoint3D(0, 0, aDZ - DrumLength))
            Dim aD3Ents As cGMEntities = ad3.GetLocalMesh(inMeshPref, 0, 0)
            aD3Ents.Move(0, 0, aDZ - DrumLength - PistonLength - PipeDia / 10.0)
            aHEnts.Add(aD3Ents)
            'Rotate into position
            aHEnts.Transform(aRot)
            aHEnts.Transform(sMatrix.GetMatrixForGlobalZToVector(DirVector))
            aHEnts.Move(aPt.X, aPt.Y, aPt.Z)
            aEnts.Add(aHEnts)

        Else
            ' This short branch passes 0 as the clamp's fourth value, places the rod start at pipe
            ' radius plus ClampTh, and adds no ring, drum or piston.
            Dim aLineXY2 As New Gr2D.cLine2D(Pt1.ToPoint2D(), Pt3.ToPoint2D())
            Dim aAng2 As Double = aLineXY2.AngleRad()
            Dim aRot2 As sMatrix = sMatrix.RotationZ(-aAng2)

            Dim aPt As sPoint3D = Pt1
            If ShowClamp Then
                Dim aZDir As sVector3 = sVector3.Subtract(Pt3.ToVector3, Pt1.ToVector3)
                aZDir.Normalize()
                Dim aClamp As New sPipeClamp(PipeDia, ClampWidth, ClampTh, 0, 0, New sPoint3D(0, 0, 0), New sPoint3D(0, 0, 100))
                Dim aCEnts As cGMEntities = aClamp.GetLocalMesh(inMeshPref)
                aPt = New sPoint3D(0, PipeDia / 2.0 + 0 + ClampTh, 0)
                Dim aMatrix As sMatrix = sMatrix.GetMatrixForGlobalZToVector(aZDir)
                aPt.Transform(aMatrix)
                aCEnts.Transform(aMatrix)
                aCEnts.Move(Pt1.X, Pt1.Y, Pt1.Z)
                aPt.Move(Pt1.X, Pt1.Y, Pt1.Z)
                aEnts.Add(aCEnts)
            End If

            Pt2.Move(0, 0, -(aPt.Z - Pt1.Z))
            Dim aH As New sHangerRod(RodDia, Pt1, Pt2, Pt3, 0)
            aH.HasRing = False
            Dim aHEnts As cGMEntities = aH.GetLocalMesh(inMeshPref)
            aHEnts.Transform(aRot2)
            aHEnts.Transform(sMatrix.GetMatrixForGlobalZToVector(DirVector))
            aHEnts.Move(aPt.X, aPt.Y, aPt.Z)
            aEnts.Add(aHEnts)

        End If


        Pt2 = aPt2Orig
        Return aEnts
    End Function

End Structure
End Namespace
