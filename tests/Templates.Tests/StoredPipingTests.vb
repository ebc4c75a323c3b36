Imports Xunit
Imports ZENLELIX.ExtendedTemplates
Imports ZENLELIX.ZenvoTia

' Piping components saved with the model (WriteSelf) and read back when it is opened (ReadSelf).
Public Class StoredPipingTests

    ''' <summary>Edits the component's properties, saves it and reads it into a new one; each edited value comes back.</summary>
    Private Shared Sub KeepsEdits(ByVal c As cTemplateComponent, ByVal ParamArray edits() As Object)
        ' The edits arrive as flat pairs: each even index holds a property name and the next index
        ' holds its value.
        For i As Integer = 0 To edits.Length - 1 Step 2
            ' Each value is read back right after it is set, so a setter that refuses or changes
            ' the value fails here, apart from any loss in storage.
            CallByName(c, CStr(edits(i)), CallType.Let, edits(i + 1))
            Assert.Equal(edits(i + 1), CallByName(c, CStr(edits(i)), CallType.Get))
        Next
        Dim saved As New cBinaryStreamWrite
        c.Write(saved)
        ' The new instance of the same runtime type starts from its constructor's values, not the
        ' edited ones, so a match below can only come from the stream.
        Dim back = DirectCast(Activator.CreateInstance(c.GetType()), cTemplateComponent)
        back.Read(New cBinaryStreamRead(saved.ToArray))
        ' Every edited property is compared after the read; properties left unedited are not
        ' checked.
        For i As Integer = 0 To edits.Length - 1 Step 2
            Assert.Equal(edits(i + 1), CallByName(back, CStr(edits(i)), CallType.Get))
        Next
    End Sub

    <Fact>
    Public Sub EditedDimensionsSurviveSaveAndReload()
        ' The values are Doubles because the assertions compare boxed objects, and a value read
        ' back as a Double does not equal an Integer literal.
        KeepsEdits(New cConnectionPipePipe1, "MainDia", 20.0, "MainLen1", 30.0, "MainLen2", 28.0, "MainThickness", 0.6,
                   "BranchDia", 10.0, "BranchThickness", 0.5, "BranchLen", 12.0, "Angle", 60.0)
        KeepsEdits(New cConnectionPipeRectPlate, "PlateWidth", 40.0, "PlateHeight", 30.0, "PlateThickness", 2.0,
                   "PipeLen", 30.0, "PipeThickness", 0.5)
        KeepsEdits(New cConnectionPipeCirclePlate, "PipeLen", 30.0, "PlateThickness", 2.0)
        KeepsEdits(New cConnectionPipePipe2, "MainLen1", 30.0, "Branch1Len", 12.0, "Branch2Len", 14.0)
        KeepsEdits(New cConnectionPipeTube2, "MainLen1", 30.0, "Branch1Len", 12.0, "Branch2Len", 14.0)
        KeepsEdits(New cConnectionTubeTube, "MainLen1", 30.0, "Branch1Len", 12.0)
        ' A negative angle is among the stored values, so its sign must survive the save and
        ' reload as well.
        KeepsEdits(New cPipeBentSharply, "Length1", 30.0, "Angle", -60.0)
        KeepsEdits(New cPipeSingleUBend, "Length1", 30.0, "Length2", 28.0)
        KeepsEdits(New cPipeStraight, "Length", 50.0, "Thickness", 0.6)
        KeepsEdits(New cPipeUnequalSBend, "Length1", 30.0, "Length2", 28.0)
        KeepsEdits(New cPlateCircle, "Radius", 20.0, "Thickness", 2.0)
        KeepsEdits(New cPlateRectangle, "Width", 50.0, "Height", 40.0)
        KeepsEdits(New cPlateRectangleHoleRectangle, "Width", 50.0, "Height", 40.0)
        KeepsEdits(New cPlateRectangleHoleCircle, "Width", 50.0, "Height", 40.0)
        KeepsEdits(New cPlateCircleHoleCircle, "Thickness", 2.0)
        KeepsEdits(New cPlateCircleHoleRectangle, "Width", 12.0, "Thickness", 2.0)
        KeepsEdits(New cTransitionPipePipe, "Pipe1Len", 30.0, "Pipe2Len", 28.0)
        KeepsEdits(New cTransitionPipeTube, "TubeLen", 30.0, "PipeLen", 28.0)
        KeepsEdits(New cTubeStraight, "Length", 50.0)
    End Sub
End Class
