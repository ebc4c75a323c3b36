Imports System.Reflection
Imports Xunit
Imports ZENLELIX.ExtendedTemplates

' The cable-stayed bridge template as the program opens it (TemplatesStart): the form on the host's
' process and units; OK writes the template's model into the (stand-in) program through the API.
Public Class BridgeTemplateTests

    Private Shared Function NewHost() As HostApp
        Dim file = IO.Path.GetTempFileName()
        IO.File.WriteAllText(file, "UNITS kip_ft_F" & vbLf)
        Return HostApp.Start(file)
    End Function

    Private Shared Function Ctl(Of T As Control)(ByVal f As Form, ByVal name As String) As T
        Return DirectCast(f.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>Types text into a box and leaves it, as the user does.</summary>
    Private Shared Sub Enter(ByVal box As TextBox, ByVal text As String)
        box.Text = text
        GetType(Control).GetMethod("OnLeave", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(box, New Object() {EventArgs.Empty})
    End Sub

    Private Shared Function Open(ByVal app As HostApp) As fCableStayedMain2Towers
        Dim f = TemplatesStart.CableStayedForm(app)
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Private Shared Sub PressOK(ByVal f As Form)
        Ctl(Of Button)(f, "cmdOK").PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>What the template exports: the model OK writes.</summary>
    Private Shared Function Exported(ByVal f As fCableStayedMain2Towers) As cSapModel
        Return f.GetModelForSAP()
    End Function

    <Fact>
    Public Sub DefaultBridgeIsWrittenIntoTheProgram()
        Dim app = NewHost()
        Dim f = Open(app)
        Dim expected = Exported(f)
        Console.WriteLine(String.Join(",", expected.Frames.GroupBy(Function(x) x.Name).Where(Function(g) g.Count > 1).Select(Function(g) g.Key & "x" & g.Count)))
        Console.WriteLine(String.Join(",", expected.Areas.GroupBy(Function(x) x.Name).Where(Function(g) g.Count > 1).Select(Function(g) g.Key & "x" & g.Count).Take(10)))
        Console.WriteLine(String.Join(",", expected.Cables.GroupBy(Function(x) x.Name).Where(Function(g) g.Count > 1).Select(Function(g) g.Key & "x" & g.Count).Take(10)))
        PressOK(f)

        Assert.Equal(DialogResult.OK, f.DialogResult)
        Dim m = app.Model
        Assert.Equal(expected.Frames.Count, m.Frames.Count)
        Assert.Equal(expected.Cables.Count, TemplateData.Of(m).Cables.Count)
        Assert.Equal(expected.Areas.Count, FoundationData.Of(m).Areas.Count)
        Assert.True(m.Frames.Count > 0 AndAlso TemplateData.Of(m).Cables.Count > 0 AndAlso FoundationData.Of(m).Areas.Count > 0)
        Assert.True(m.Joints.Count > 0)
        Assert.Equal(expected.Restraints.Count, FoundationData.Of(m).Restraints.Count)
    End Sub
End Class
