' Stand-in for the main analysis program (not in this repository): how it opens the template
' library's front doors (001/007 ZENLELIX.ExtendedTemplates). The program registers its API object
' for its process ("progID:pid", the running-object-table entry the export handlers look up; kept in
' the application domain where the system has no such table), then opens the template form with its
' process name, id and database units. OK on the form writes the template's model into this model.
'     mono Host.exe model-file Templates [CableStayed|Piping|ModelList]

Imports System.Windows.Forms
Imports ZENLELIX.ExtendedTemplates
Imports ZenvoTiaUnits = ZENLELIX.ZenvoTia.cUnits

Public Module TemplatesStart
    ''' <summary>The program's registered name (ProgID) that the template forms are given.</summary>
    Public Const ProgID As String = "ZENLELIX.SAP2000.API.SapObject"

    ''' <summary>Registers the program's API object for this process, for whichever API library asks.</summary>
    Public Sub Register(ByVal app As HostApp)
        AppDomain.CurrentDomain.SetData(ProgID & ":" & Process.GetCurrentProcess.Id.ToString, New Func(Of Type, Object)(AddressOf app.ApplicationObject))
    End Sub

    ''' <summary>The model's database units as the API numbers them (eUnits).</summary>
    Public Function DatabaseUnits(ByVal app As HostApp) As SAP2000v20.eUnits
        Return DirectCast([Enum].Parse(GetType(SAP2000v20.eUnits), app.Model.Units, True), SAP2000v20.eUnits)
    End Function

    ''' <summary>The units of an eUnits name (force_length_temperature) in the core library's terms.</summary>
    Public Function CoreUnits(ByVal units As SAP2000v20.eUnits) As ZenvoTiaUnits
        Dim p = units.ToString.Split("_"c)
        Dim u As New ZenvoTiaUnits
        u.Force = DirectCast([Enum].Parse(GetType(ZenvoTiaUnits.eForce), If(p(0) = "Ton", "tonf", p(0)), True), ZenvoTiaUnits.eForce)
        u.Length = DirectCast([Enum].Parse(GetType(ZenvoTiaUnits.eLength), If(p(1) = "in", "inch", p(1)), True), ZenvoTiaUnits.eLength)
        u.Temperature = If(p(2) = "F", ZenvoTiaUnits.eTemperature.Fahrenheit, ZenvoTiaUnits.eTemperature.C)
        Return u
    End Function

    ''' <summary>The cable-stayed bridge template, set up as the program opens it.</summary>
    Public Function CableStayedForm(ByVal app As HostApp) As fCableStayedMain2Towers
        Register(app)
        Dim dbUnits = DatabaseUnits(app)
        Dim u = CoreUnits(dbUnits)
        Return New fCableStayedMain2Towers With {.ProcessProgramName = ProgID, .ProcessID = Process.GetCurrentProcess.Id.ToString,
            .SAP2000DataBaseUnits = CInt(dbUnits), .LengthUnit = u.Length, .ForceUnit = u.Force, .TempratureUnit = u.Temperature}
    End Function

    ''' <summary>The piping template, set up as the program opens it.</summary>
    Public Function PipingForm(ByVal app As HostApp) As fPipingMain
        Register(app)
        Dim dbUnits = DatabaseUnits(app)
        Dim u = CoreUnits(dbUnits)
        Return New fPipingMain With {.ProcessProgramName = ProgID, .ProcessID = Process.GetCurrentProcess.Id.ToString,
            .SAP2000DataBaseUnits = CInt(dbUnits), .LengthUnit = u.Length, .ForceUnit = u.Force, .TempratureUnit = u.Temperature}
    End Function

    ''' <summary>Opens a front door as a dialog; returns 0 when the user confirmed it.</summary>
    Public Function Run(ByVal app As HostApp, ByVal which As String) As Integer
        Application.EnableVisualStyles()
        Dim f As Form
        Select Case which
            Case "ModelList"
                Dim list As New fModelList
                Dim ok = list.ShowDialog() = DialogResult.OK
                If ok Then Console.WriteLine("Test model: {0}", xApp.GetEnumDescription(list.Model))
                Return If(ok, 0, 1)
            Case "Piping"
                f = PipingForm(app)
            Case Else
                f = CableStayedForm(app)
        End Select
        Dim result = f.ShowDialog()
        Dim m = app.Model
        Console.WriteLine("Model {0}: {1} joints, {2} frames, {3} cables, {4} shells, {5} body constraints", m.FileName, m.Joints.Count, m.Frames.Count, TemplateData.Of(m).Cables.Count, FoundationData.Of(m).Areas.Count, TemplateData.Of(m).Bodies.Count)
        Return If(result = DialogResult.OK, 0, 1)
    End Function
End Module
