' Stand-in for the main analysis program's side of the bridge-foundation entities (the program is
' not in this repository): its entity callback (iCallback) and the way it starts the path. It
' loads the entity factory (013's cFactoryManagement.LoadGlobalFactory, which loads
' ExEnt_Foundations.dll from the program's folder), makes a foundation property through
' cEntityWrapper with its editor shown, saves the model's entities and reads them back, and places
' a foundation object of that property in the model (iSuperObject.ApplyToSapModel), and prints
' each item written.

Imports System.Windows.Forms
Imports ExternalEntityManager
Imports ZENLELIX.ZenvoTia
Imports ZenleLixExternalEntity

''' <summary>The program's entity list, as the entities' factory sees it through iCallback.</summary>
Public Class FoundationCallback
    Implements iCallback

    Public ReadOnly Entities As New List(Of iEntityBase)

    ''' <summary>Names of the held entities of a type, from one source when SourceGUID is given.</summary>
    Public Function GetEntityNameList(ByRef NumberNames As Integer, ByRef MyName() As String, Optional SourceGUID As String = "", Optional MyEntityType As eEntityType = eEntityType.SuperObjectProperty) As Integer Implements iCallback.GetEntityNameList
        Dim names = Entities.FindAll(Function(e) e.EntityType = MyEntityType AndAlso (SourceGUID = "" OrElse String.Equals(e.SourceGUID, SourceGUID, StringComparison.OrdinalIgnoreCase))).ConvertAll(Function(e) e.Name)
        NumberNames = names.Count
        MyName = names.ToArray
        Return 0
    End Function

    Public Function GetEntity(Name As String, ByRef Entity As iEntityBase) As Integer Implements iCallback.GetEntity
        Entity = Entities.Find(Function(e) String.Equals(e.Name, Name, StringComparison.OrdinalIgnoreCase))
        Return If(Entity Is Nothing, 1, 0)
    End Function
End Class

''' <summary>
''' Plays the user at the foundation editor: picks a template in TemplatesSelectionForm and presses
''' OK in each dialog (and message) that opens while it runs (a timer on the dialogs' thread).
''' </summary>
Public Class FoundationEditorDriver
    Implements IDisposable

    Private ReadOnly m_Template As String
    Private ReadOnly m_Timer As New Timer With {.Interval = 200}
    Private ReadOnly m_Done As New HashSet(Of Form)
    Public ReadOnly Seen As New List(Of String)

    ''' <summary>template: the text of the TemplatesSelectionForm item to pick, e.g. "Pile Pier"; Nothing leaves the dialogs to the user.</summary>
    Public Sub New(ByVal template As String)
        m_Template = template
        AddHandler m_Timer.Tick, AddressOf OnTick
        m_Timer.Start()
    End Sub

    ''' <summary>Acts on the top dialog (the last form shown) once it can take a click, from the tick after it first shows: a user
    ''' sees it drawn (a property grid has read each shown row, which fills a template's default material) before pressing OK.</summary>
    Private Sub OnTick(sender As Object, e As EventArgs)
        Dim f As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Visible)
        If f Is Nothing Then Return
        If m_Done.Add(f) Then Seen.Add(f.GetType().Name) : Return
        If m_Template Is Nothing Then Return
        Dim list = TryCast(f.Controls.Find("lstTemplates", True).FirstOrDefault, ListView)
        If list IsNot Nothing Then
            For Each item As ListViewItem In list.Items
                item.Selected = String.Equals(item.Text, m_Template, StringComparison.OrdinalIgnoreCase)
            Next
        End If
        Dim ok = TryCast(f.Controls.Find("cmdOK", True).FirstOrDefault, Button)
        If ok Is Nothing Then
            f.DialogResult = DialogResult.OK
            f.Close()
        ElseIf ok.CanSelect Then
            ok.PerformClick()
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Timer.Stop()
        m_Timer.Dispose()
    End Sub
End Class

Public Module FoundationsJob

    ''' <summary>
    ''' Runs the path on the host's model: returns 0 when the foundation was placed, else the step
    ''' that failed (1 factory, 2 property, 3 save/read, 4 object, 5 placing it in the model).
    ''' </summary>
    Public Function Run(ByVal app As HostApp, ByVal template As String, ByVal out As IO.TextWriter) As Integer
        Using driver As New FoundationEditorDriver(template)
            Return Run(app, driver, out)
        End Using
    End Function

    Private Function Run(ByVal app As HostApp, ByVal driver As FoundationEditorDriver, ByVal out As IO.TextWriter) As Integer
        Dim sapModel = DirectCast(app.SapModel(GetType(BelvoTec.cSapModel)), BelvoTec.cSapModel)
        Dim callback As New FoundationCallback
        If Not cFactoryManagement.LoadGlobalFactory(sapModel, callback) Then Return 1
        out.WriteLine("Factory {0} ({1})", cFactoryManagement.GlobalFactory.Name, cFactoryManagement.GlobalFactory.Description)

        Dim prop As New cEntityWrapper(eEntityType.FoundationProperty, True)
        out.WriteLine("Editor: {0}", String.Join(", ", driver.Seen))
        If Not prop.isActive Then Return 2
        callback.Entities.Add(prop)

        ' Saved with the model and read back, as the program does on File Save and Open.
        Dim saved As New cBinaryStreamWrite
        prop.Write(saved)
        Dim reopened As New cEntityWrapper(eEntityType.FoundationProperty, False)
        reopened.Read(New cBinaryStreamRead(saved.ToArray))
        If Not reopened.isActive Then Return 3
        out.WriteLine("Property {0} saved and read back", reopened.Name)

        Dim obj As New cEntityWrapper(eEntityType.FoundationObject, TryCast(reopened.myEntity, iEntityProperty), False)
        Dim placed = TryCast(obj.myEntity, iSuperObject)
        If Not obj.isActive OrElse placed Is Nothing Then Return 4
        callback.Entities.Add(obj)
        Try
            placed.ApplyToSapModel()
        Catch ex As Exception
            out.WriteLine("ApplyToSapModel failed: {0}", ex.Message)
            Return 5
        End Try

        Dim found = FoundationData.Of(app.Model)
        out.WriteLine("Model: {0} joints, {1} frames, {2} frame springs, {3} shells, {4} area springs, {5} restraints", app.Model.Joints.Count, app.Model.Frames.Count, found.FrameSprings.Count, found.Areas.Count, found.AreaSprings.Count, found.Restraints.Count + found.JointSprings.Count)
        For Each j In app.Model.Joints
            out.WriteLine("Joint {0}: {1:G6}, {2:G6}, {3:G6}", j.Name, j.X, j.Y, j.Z)
        Next
        For Each f In app.Model.Frames
            Dim sec As FoundationData.Section = Nothing
            found.Sections.TryGetValue(If(f.Section, ""), sec)
            out.WriteLine("Frame {0}: {1} - {2}, section {3}{4}{5}", f.Name, f.PointI, f.PointJ, f.Section, If(sec Is Nothing, "", String.Format(" ({0}, {1:G6} x {2:G6})", sec.Material, sec.T3, sec.T2)),
                          If(sec Is Nothing OrElse sec.StartSec Is Nothing, "", ", non-prismatic " & String.Join(", ", sec.StartSec.Zip(sec.EndSec, Function(s, e) String.Format("{0} ({1:G6}) to {2} ({3:G6})", s, found.Sections(s).T3, e, found.Sections(e).T3)))))
        Next
        For Each sp In found.FrameSprings
            out.WriteLine("Frame spring {0}: k {1:G6}, local 1 type {2}, angle {3:G6}", sp.Item, sp.Stiffness, sp.LocalOneType, sp.Angle)
        Next
        For Each ar In found.Areas
            out.WriteLine("Shell {0}: {1}, section {2} ({3})", ar.Name, String.Join(" ", ar.Joints), ar.Prop, If(found.ShellMaterials.ContainsKey(ar.Prop), found.ShellMaterials(ar.Prop), "default"))
        Next
        For Each sp In found.AreaSprings
            out.WriteLine("Area spring {0}: k {1:G6}, face {2}", sp.Item, sp.Stiffness, sp.LocalOneType)
        Next
        Dim dofs = {"U1", "U2", "U3", "R1", "R2", "R3"}
        For Each r In found.Restraints
            out.WriteLine("Restraint {0}: {1}", r.Key, String.Join(" ", dofs.Where(Function(d, i) r.Value(i))))
        Next
        For Each k In found.JointSprings
            out.WriteLine("Joint spring {0}: {1}", k.Key, String.Join(" ", k.Value.Select(Function(v, i) dofs(i) & " " & v.ToString("G6"))))
        Next
        Return 0
    End Function

End Module
