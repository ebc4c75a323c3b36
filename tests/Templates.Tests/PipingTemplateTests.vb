Imports Xunit
Imports ZENLELIX.ExtendedTemplates
Imports ZENLELIX.NAUtil.Gr3D

' The forms share one window loop and the program registers one API object for the process.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' The piping template as the program opens it (TemplatesStart): components are added through the
' component editor; OK writes the template's shells into the (stand-in) program through the API.
Public Class PipingTemplateTests

    Private Shared Function Ctl(Of T As Control)(ByVal f As Form, ByVal name As String) As T
        Return DirectCast(f.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>Confirms the component editor (titled title) once it shows.</summary>
    Private Shared Function ConfirmDialog(ByVal title As String, Optional ByVal edits As Dictionary(Of String, Object) = Nothing) As Timer
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each w As Form In Application.OpenForms.Cast(Of Form).ToList
                                   If w.Text = title AndAlso w.AcceptButton IsNot Nothing Then
                                       ' the values entered in the editor's property grid, committed as the grid commits an entry
                                       Dim grid = w.Controls.OfType(Of PropertyGrid).Single
                                       If edits IsNot Nothing Then
                                           For Each e In edits
                                               ComponentModel.TypeDescriptor.GetProperties(grid.SelectedObject)(e.Key).SetValue(grid.SelectedObject, e.Value)
                                           Next
                                           grid.Refresh()
                                       End If
                                       w.AcceptButton.PerformClick()
                                   End If
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    Private Shared Function Polygons(ByVal c As cTemplateComponent) As Integer
        Dim m = c.GetGeometricMesh()
        Dim n As Integer = 0
        For i As Integer = 1 To m.Count
            If TypeOf m(i) Is cGMPolygon Then n += 1
        Next
        Return n
    End Function

    ''' <summary>The piping form as the program opens it on a new model (lb, in).</summary>
    Private Shared Function Open(ByRef app As HostApp) As fPipingMain
        Dim file = IO.Path.GetTempFileName()
        IO.File.WriteAllText(file, "UNITS lb_in_F" & vbLf)
        app = HostApp.Start(file)
        Dim f = TemplatesStart.PipingForm(app)
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Adds a component of the category and type picked in the form's lists, confirming its editor; returns it.</summary>
    Private Shared Function Add(ByVal f As fPipingMain, ByVal category As eComponentCategories, ByVal type As Integer, Optional ByVal edits As Dictionary(Of String, Object) = Nothing) As cTemplateComponent
        Ctl(Of ComboBox)(f, "cboCompCat").SelectedIndex = category
        Ctl(Of ComboBox)(f, "cboCompType").SelectedIndex = type
        Using ConfirmDialog("Add New Component", edits)
            Ctl(Of Button)(f, "btnDefineAdd").PerformClick()
        End Using
        Dim list = Ctl(Of ListBox)(f, "lstMain")
        Return DirectCast(list.Items(list.Items.Count - 1), cTemplateComponent)
    End Function

    Private Shared Sub PressOK(ByVal f As fPipingMain)
        Ctl(Of Button)(f, "btnOK").PerformClick()
        Application.DoEvents()
        Assert.Equal(DialogResult.OK, f.DialogResult)
    End Sub

    <Fact>
    Public Sub StraightPipeIsWrittenOnItsCylinder()
        Dim app As HostApp = Nothing
        Dim f = Open(app)
        Dim pipe = DirectCast(Add(f, eComponentCategories.Pipes, eComponentPipes.PipeStraight), cPipeStraight)
        Dim expected = Polygons(pipe)
        PressOK(f)

        Assert.True(expected > 0)
        Assert.Equal(expected, FoundationData.Of(app.Model).Areas.Count)
        For Each j In app.Model.Joints
            Assert.Equal(pipe.Diameter / 2, Math.Sqrt(j.Y ^ 2 + j.Z ^ 2), 3)
        Next
        Assert.Equal(pipe.Length, app.Model.Joints.Max(Function(j) j.X) - app.Model.Joints.Min(Function(j) j.X), 3)
    End Sub

    ''' <summary>Whether a joint lies on the pipe of radius r along (dx, dy, 0) from the origin, between -cut and length along it.</summary>
    Private Shared Function OnLeg(ByVal j As HostModel.Joint, ByVal dx As Double, ByVal dy As Double, ByVal r As Double, ByVal cut As Double, ByVal length As Double) As Boolean
        Dim t = j.X * dx + j.Y * dy
        Dim d = Math.Sqrt((j.X - t * dx) ^ 2 + (j.Y - t * dy) ^ 2 + j.Z ^ 2)
        Return Math.Abs(d - r) < 0.001 AndAlso t >= -cut - 0.001 AndAlso t <= length + 0.001
    End Function

    ''' <summary>A sharp bend entered with the angle given (Nothing: the default, 45 degrees) comes out on its two legs.</summary>
    <Theory>
    <InlineData(Nothing)>
    <InlineData(-45.0)>
    Public Sub BentPipeIsWrittenOnItsTwoCylinders(ByVal angle As Object)
        Dim app As HostApp = Nothing
        Dim f = Open(app)
        Dim edits = If(angle Is Nothing, Nothing, New Dictionary(Of String, Object) From {{"Angle", angle}})
        Dim bend = DirectCast(Add(f, eComponentCategories.Pipes, eComponentPipes.PipeBentSharply, edits), cPipeBentSharply)
        If angle IsNot Nothing Then Assert.Equal(angle, bend.Angle)
        PressOK(f)

        ' leg 1 along -X to the mitre at the origin, leg 2 from there turned by the bend angle
        Dim a = bend.Angle * Math.PI / 180
        Dim r = bend.Diameter / 2
        Dim cut = r * Math.Tan(Math.Abs(a) / 2)
        Assert.NotEmpty(app.Model.Joints)
        For Each j In app.Model.Joints
            Assert.True(OnLeg(j, -1, 0, r, cut, bend.Length1) OrElse OnLeg(j, Math.Cos(a), Math.Sin(a), r, cut, bend.Length2), String.Format("{0} {1} {2}", j.X, j.Y, j.Z))
        Next
    End Sub

    ''' <summary>A sharp bend refuses a diameter whose mitre its legs cannot hold: at 45 degrees a diameter of 100 needs legs over 35.4, and leg 2 is 24.</summary>
    <Fact>
    Public Sub BentPipeRefusesADiameterItsLegsCannotHold()
        Dim app As HostApp = Nothing
        Dim f = Open(app)
        Dim bend = DirectCast(Add(f, eComponentCategories.Pipes, eComponentPipes.PipeBentSharply, New Dictionary(Of String, Object) From {{"Diameter", 100.0}}), cPipeBentSharply)
        Assert.Equal(12.0, bend.Diameter)
        f.Close()
    End Sub

    ''' <summary>A component that is not Alive is left out of the written model, its shells as well as its constraints.</summary>
    <Fact>
    Public Sub ComponentNotAliveIsNotWritten()
        Dim app As HostApp = Nothing
        Dim f = Open(app)
        Add(f, eComponentCategories.Pipes, eComponentPipes.PipeStraight).Alive = False
        Dim pipe = Add(f, eComponentCategories.Pipes, eComponentPipes.PipeStraight)
        PressOK(f)

        Assert.Equal(Polygons(pipe), FoundationData.Of(app.Model).Areas.Count)
    End Sub

    ''' <summary>A copy added while the preview shows is taken into it: a copy ten times as long stretches the preview's floor.</summary>
    <Fact>
    Public Sub AddedCopyIsShownInThePreview()
        Dim app As HostApp = Nothing
        Dim f = Open(app)
        Add(f, eComponentCategories.Pipes, eComponentPipes.PipeStraight)
        Dim floorEnd = Function() DirectCast(GetType(fPipingMain).GetField("sys", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f), ZENLELIX.ZenvoTia.DX11.System.System).Graphics.Scene.Single(Function(i) i.Kind = "Floor").Vertices.Cast(Of ZENLELIX.ZenvoTia.DX11.Graphics.Model.ModelFormat).Max(Function(v) v.x)
        Dim before = floorEnd()
        Using ConfirmDialog("Add Copy of Component", New Dictionary(Of String, Object) From {{"Length", 240.0}})
            Ctl(Of Button)(f, "btnAddCopy").PerformClick()
        End Using
        Assert.True(floorEnd() > before)
        f.Close()
    End Sub

    ''' <summary>A component modified after a delete keeps its change: Undo Delete no longer brings back the list from before the delete.</summary>
    <Fact>
    Public Sub ModifyAfterDeleteIsKeptByUndo()
        Dim app As HostApp = Nothing
        Dim f = Open(app)
        Add(f, eComponentCategories.Pipes, eComponentPipes.PipeStraight)
        Add(f, eComponentCategories.Pipes, eComponentPipes.PipeStraight)
        Ctl(Of Button)(f, "btnDelete").PerformClick()
        Using ConfirmDialog("Modify Component", New Dictionary(Of String, Object) From {{"Name", "Renamed"}})
            Ctl(Of Button)(f, "btnModify").PerformClick()
        End Using
        Ctl(Of Button)(f, "btnUndo").PerformClick()
        Dim list = Ctl(Of ListBox)(f, "lstMain")
        Assert.Equal({"Renamed"}, list.Items.Cast(Of Object).Select(Function(c) list.GetItemText(c)))
        f.Close()
    End Sub

    <Fact>
    Public Sub TubeShellsAreWrittenInSteel()
        Dim app As HostApp = Nothing
        Dim f = Open(app)
        Add(f, eComponentCategories.Tubes, eComponentTubes.TubeStraight)
        PressOK(f)

        Dim found = FoundationData.Of(app.Model)
        Assert.NotEmpty(found.Areas)
        Dim steel = found.Materials.Single(Function(m) m.Name = "A992Fy50")
        Assert.Equal(CInt(SAP2000v20.eMatType.Steel), steel.MatType)
        Assert.All(found.Areas, Sub(ar) Assert.Equal("A992Fy50", found.ShellMaterials(ar.Prop)))
    End Sub

    ''' <summary>
    ''' Straight pipes of the same size laid over each other (the model moved by Locate's Dx) meet at both ends: each
    ''' pair's end ring is one body, and each end joint holds every body of its ring.
    ''' </summary>
    <Theory>
    <InlineData(2, 0.0)>
    <InlineData(2, 10.0)>
    <InlineData(3, 0.0)>
    Public Sub MeetingPipeEndsAreTiedByBodyConstraints(ByVal pipes As Integer, ByVal dx As Double)
        Dim app As HostApp = Nothing
        Dim f = Open(app)
        Dim pipe = DirectCast(Add(f, eComponentCategories.Pipes, eComponentPipes.PipeStraight), cPipeStraight)
        For i As Integer = 2 To pipes
            Add(f, eComponentCategories.Pipes, eComponentPipes.PipeStraight)
        Next
        Using ConfirmDialog("Locate Component", New Dictionary(Of String, Object) From {{"Dx", dx}})
            Ctl(Of Button)(f, "btnLocate").PerformClick()
        End Using
        PressOK(f)

        Dim t = TemplateData.Of(app.Model)
        Dim pairs = pipes * (pipes - 1) \ 2
        Assert.Equal(2 * pairs, t.Bodies.Count)
        Assert.All(t.Bodies.Values, Sub(dof) Assert.Equal({True, True, True, True, True, True}, dof))
        Dim x0 = app.Model.Joints.Min(Function(j) j.X)
        Assert.Equal(dx, x0, 3)
        For Each j In app.Model.Joints
            Dim atEnd = Math.Abs(j.X - x0) < 0.001 OrElse Math.Abs(j.X - x0 - pipe.Length) < 0.001
            Assert.Equal(If(atEnd, pairs, 0), If(t.JointConstraints.ContainsKey(j.Name), t.JointConstraints(j.Name).Count, 0))
        Next
        Assert.Equal(2 * pairs, t.JointConstraints.Values.SelectMany(Function(c) c).Distinct.Count)
        Assert.Equal(2, t.JointConstraints.Values.Select(Function(c) String.Join(" ", c.OrderBy(Function(n) n))).Distinct.Count)
    End Sub

    <Fact>
    Public Sub ComponentListShowsTheComponentsNames()
        Dim app As HostApp = Nothing
        Dim f = Open(app)
        Dim first = Add(f, eComponentCategories.Pipes, eComponentPipes.PipeStraight)
        Dim second = Add(f, eComponentCategories.Pipes, eComponentPipes.PipeStraight)
        Dim list = Ctl(Of ListBox)(f, "lstMain")
        Assert.Equal(first.Name, list.GetItemText(list.Items(0)))
        Assert.Equal(second.Name, list.GetItemText(list.Items(1)))
        Assert.NotEqual(first.Name, second.Name)
        f.Close()
    End Sub

    ''' <summary>A branch past 180 degrees takes the diameters of its mirror below 180 (240 mirrors 120, where 9 fits).</summary>
    <Fact>
    Public Sub BranchPast180DegreesTakesItsDiameter()
        Dim app As HostApp = Nothing
        Dim f = Open(app)
        Dim c = DirectCast(Add(f, eComponentCategories.Connections, eComponentConnections.ConnectionPipePipe2,
                               New Dictionary(Of String, Object) From {{"Angle2", 240.0}, {"BranchDia", 9.0}}), cConnectionPipePipe2)
        Assert.Equal(240.0, c.Angle2)
        Assert.Equal(9.0, c.BranchDia)
        f.Close()
    End Sub

    <Fact>
    Public Sub ComponentEditorShowsItsButtons()
        Dim app As HostApp = Nothing
        Dim f = Open(app)
        Dim shown As Boolean = False
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each w As Form In Application.OpenForms.Cast(Of Form).ToList
                                   If w.Text = "Add New Component" Then
                                       Dim ok = DirectCast(w.AcceptButton, Button)
                                       shown = w.ClientRectangle.Contains(w.RectangleToClient(ok.RectangleToScreen(ok.ClientRectangle)))
                                       ok.PerformClick()
                                   End If
                               Next
                           End Sub
        t.Start()
        Ctl(Of Button)(f, "btnDefineAdd").PerformClick()
        t.Dispose()
        Assert.True(shown)
        f.Close()
    End Sub
End Class

' The test-model list (fModelList) as the program opens it.
Public Class ModelListTests
    <Fact>
    Public Sub PickedModelIsTheOneSelected()
        Dim f As New fModelList
        f.Show()
        Dim combo = DirectCast(f.Controls.Find("cboModels", True)(0), ComboBox)
        combo.SelectedIndex = 2
        DirectCast(f.Controls.Find("btnOK", True)(0), Button).PerformClick()
        Assert.Equal(CType(2, eTestModels), f.Model)
        f.Close()
    End Sub

    ''' <summary>The host prints the pick as the list shows it ("Model 4" is the member Model6).</summary>
    <Fact>
    Public Sub HostPrintsThePickAsListed()
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each w As fModelList In Application.OpenForms.OfType(Of fModelList).ToList
                                   DirectCast(w.Controls.Find("cboModels", True)(0), ComboBox).SelectedIndex = 4
                                   DirectCast(w.Controls.Find("btnOK", True)(0), Button).PerformClick()
                               Next
                           End Sub
        Dim out As New IO.StringWriter, was = Console.Out
        Console.SetOut(out)
        t.Start()
        Try
            Assert.Equal(0, TemplatesStart.Run(Nothing, "ModelList"))
        Finally
            t.Dispose() : Console.SetOut(was)
        End Try
        Assert.Equal("Test model: Model 4", out.ToString.Trim)
    End Sub
End Class
