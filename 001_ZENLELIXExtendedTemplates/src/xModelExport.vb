Imports SAP2000v20

''' <summary>
''' Writes a template's analysis model (cSapModel: materials, frame, shell and cable properties,
''' groups, frames, cables, shells, restraints and constraints) into the running program through its API.
''' The two export handlers differ only in the API library they reach the program through; the
''' cable object and frame properties are the library's own, so they come in as functions.
''' </summary>
Friend Class cModelExport
    Public SapModel As SAP2000v20.cSapModel
    Public PointObj As cPointObj
    Public FrameObj As cFrameObj
    Public AreaObj As cAreaObj
    Public PropMaterial As cPropMaterial
    Public PropArea As cPropArea
    Public PropCable As cPropCable
    Public GroupDef As cGroup
    ''' <summary>The constraint definitions (the piping handler's; the bridge template computes no constraints).</summary>
    Public ConstraintDef As cConstraint
    ''' <summary>Frame property name, material name, property: sets the section; 0 on success.</summary>
    Public SetFrameSection As Func(Of String, String, cSAPFrameProp, Integer)
    ''' <summary>Adds a cable: end coordinates (XI YI ZI XJ YJ ZJ), property name, user name, ByRef the name given; 0 on success.</summary>
    Public AddCable As AddCableFunction

    Public Delegate Function AddCableFunction(ByVal inEnds As Double(), ByVal inProp As String, ByVal inUserName As String, ByRef outName As String) As Integer
    ''' <summary>User name of a cable, group: assigns the cable to the group; 0 on success.</summary>
    Public AssignCableGroup As Func(Of String, String, Integer)

    ''' <summary>Number of API calls that failed (nonzero return).</summary>
    Public Failures As Integer

    Private Sub Check(ByVal inRet As Integer)
        If inRet <> 0 Then Failures += 1
    End Sub

    ''' <summary>
    ''' The user name to give an object: its own name the first time it is used; a blank (the
    ''' program names the object) for a blank or repeated name, since a user name names one object.
    ''' </summary>
    Private Shared Function UserName(ByVal inName As String, ByVal inUsed As HashSet(Of String)) As String
        If String.IsNullOrEmpty(inName) OrElse Not inUsed.Add(inName) Then Return ""
        Return inName
    End Function

    Private Shared Function MaterialName(ByVal inMat As cSAPMaterial) As String
        Return If(inMat Is Nothing, "Default", inMat.Name)
    End Function

    ''' <summary>Writes the whole model; returns the number of failed calls (0: all written).</summary>
    Public Function Write(ByVal inModel As BriviNor.Core.cSapModel) As Integer
        If inModel Is Nothing Then Throw New ArgumentNullException("inModel")
        Failures = 0

        If inModel.Materails IsNot Nothing Then
            For Each m As cSAPMaterial In inModel.Materails
                Dim name As String = ""
                Check(PropMaterial.AddMaterial(name, CType(CInt(m.MatType), eMatType), m.Region, m.Stndard, m.Grade, m.Name))
            Next
        End If
        If inModel.FrameProps IsNot Nothing Then
            For Each p As cSAPFrameProp In inModel.FrameProps
                Check(SetFrameSection(p.Name, MaterialName(p.MatProp), p))
            Next
        End If
        If inModel.AreaProps IsNot Nothing Then
            For Each p As cSAPAreaProp In inModel.AreaProps
                Check(PropArea.SetShell(p.Name, p.ShellType, MaterialName(p.MatProp), p.MatAng, p.Thickness, p.Bending))
            Next
        End If
        If inModel.CableProps IsNot Nothing Then
            For Each p As cSAPCableProp In inModel.CableProps
                ' T3 is the cable diameter; the program takes the cross-section area.
                Check(PropCable.SetProp(p.Name, MaterialName(p.MatProp), Math.PI * p.T3 * p.T3 / 4.0))
            Next
        End If
        If inModel.Groups IsNot Nothing Then
            For Each g As cSAPGroup In inModel.Groups
                Check(GroupDef.SetGroup(g.Name))
            Next
        End If

        Dim usedNames As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        If inModel.Frames IsNot Nothing Then
            For Each f As cSAPFrame In inModel.Frames
                Dim name As String = ""
                Dim prop As String = If(f.FrameProp Is Nothing, "Default", f.FrameProp.Name)
                Dim ret As Integer = FrameObj.AddByCoord(f.X1, f.Y1, f.Z1, f.X2, f.Y2, f.Z2, name, prop, UserName(f.Name, usedNames))
                Check(ret)
                If ret = 0 AndAlso f.Groups IsNot Nothing Then
                    For Each g In f.Groups
                        Check(FrameObj.SetGroupAssign(name, g))
                    Next
                End If
            Next
        End If
        usedNames.Clear()
        If inModel.Cables IsNot Nothing Then
            For Each c As cSAPCable In inModel.Cables
                Dim prop As String = If(c.CableProp Is Nothing, "Default", c.CableProp.Name)
                Dim name As String = ""
                Dim ret As Integer = AddCable(New Double() {c.X1, c.Y1, c.Z1, c.X2, c.Y2, c.Z2}, prop, UserName(c.Name, usedNames), name)
                Check(ret)
                If ret = 0 AndAlso c.Groups IsNot Nothing Then
                    For Each g In c.Groups
                        Check(AssignCableGroup(name, g))
                    Next
                End If
            Next
        End If
        usedNames.Clear()
        If inModel.Areas IsNot Nothing Then
            For Each a As cSapArea In inModel.Areas
                ' The area's corners are kept from index 1.
                Dim n As Integer = a.Points.Length - 1
                Dim x(n - 1), y(n - 1), z(n - 1) As Double
                For i As Integer = 1 To n
                    x(i - 1) = a.Points(i).X : y(i - 1) = a.Points(i).Y : z(i - 1) = a.Points(i).Z
                Next
                Dim name As String = ""
                Dim prop As String = If(a.AreaProp Is Nothing, "Default", a.AreaProp.Name)
                Dim ret As Integer = AreaObj.AddByCoord(n, x, y, z, name, prop, UserName(a.Name, usedNames))
                Check(ret)
                If ret = 0 AndAlso a.Groups IsNot Nothing Then
                    For Each g In a.Groups
                        Check(AreaObj.SetGroupAssign(name, g))
                    Next
                End If
            Next
        End If
        If inModel.Restraints IsNot Nothing Then
            For Each r As cSAPRestraint In inModel.Restraints
                Dim name As String = ""
                Check(PointObj.AddCartesian(r.Point.X, r.Point.Y, r.Point.Z, name))
                ' GetAsArray holds U1 U2 U3 R1 R2 R3 in its first six places.
                Dim value() As Boolean = r.GetAsArray().Take(6).ToArray
                Check(PointObj.SetRestraint(name, value))
            Next
        End If
        ' Each constraint ties its points as one rigid body: defined first, then assigned to each point,
        ' which keeps its other bodies (where three or more ends meet, a point is in several).
        If inModel.Constraints IsNot Nothing AndAlso ConstraintDef IsNot Nothing Then
            For i As Integer = 0 To inModel.Constraints.Count - 1
                Dim cName As String = "Body" & (i + 1).ToString
                Dim dof() As Boolean = {True, True, True, True, True, True}
                Check(ConstraintDef.SetBody(cName, dof))
                For Each pt In inModel.Constraints(i).Points
                    Dim name As String = ""
                    Check(PointObj.AddCartesian(pt.X, pt.Y, pt.Z, name))
                    Check(PointObj.SetConstraint(name, cName, eItemType.Objects, False))
                Next
            Next
        End If
        Return Failures
    End Function

    ''' <summary>
    ''' The program's application object for the API interface inOAPIType, as the program of process
    ''' inProcessID registered it under inProgID (the running-object-table entry "progID:pid"; where
    ''' the system has no such table the program keeps the entry in its process's application domain,
    ''' as a function from the API interface asked for to its object). Nothing when none is registered.
    ''' </summary>
    Friend Shared Function FindRegisteredProgram(ByVal inOAPIType As Type, ByVal inProgID As String, Optional ByVal inProcessID As Integer = 0) As Object
        If inProcessID = 0 Then inProcessID = Process.GetCurrentProcess.Id
        Dim entry = TryCast(AppDomain.CurrentDomain.GetData(inProgID & ":" & inProcessID.ToString), Func(Of Type, Object))
        Return If(entry Is Nothing, Nothing, entry(inOAPIType))
    End Function
End Class
