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
    Private Shared Function ConfirmDialog(ByVal title As String) As Timer
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each w As Form In Application.OpenForms.Cast(Of Form).ToList
                                   If w.Text = title AndAlso w.AcceptButton IsNot Nothing Then w.AcceptButton.PerformClick()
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

    <Fact>
    Public Sub StraightPipeIsWrittenIntoTheProgram()
        Dim file = IO.Path.GetTempFileName()
        IO.File.WriteAllText(file, "UNITS lb_in_F" & vbLf)
        Dim app = HostApp.Start(file)
        Dim f = TemplatesStart.PipingForm(app)
        f.Show()
        Application.DoEvents()
        Ctl(Of ComboBox)(f, "cboCompCat").SelectedIndex = eComponentCategories.Pipes
        Ctl(Of ComboBox)(f, "cboCompType").SelectedIndex = eComponentPipes.PipeStraight
        Using ConfirmDialog("Add New Component")
            Ctl(Of Button)(f, "btnDefineAdd").PerformClick()
        End Using
        Dim list = Ctl(Of ListBox)(f, "lstMain")
        Assert.Equal(1, list.Items.Count)
        Dim pipe = DirectCast(list.Items(0), cTemplateComponent)
        Dim expected = Polygons(pipe)

        Ctl(Of Button)(f, "btnOK").PerformClick()
        Application.DoEvents()

        Assert.Equal(DialogResult.OK, f.DialogResult)
        Assert.True(expected > 0)
        Assert.Equal(expected, FoundationData.Of(app.Model).Areas.Count)
        Assert.True(app.Model.Joints.Count >= expected)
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
End Class
