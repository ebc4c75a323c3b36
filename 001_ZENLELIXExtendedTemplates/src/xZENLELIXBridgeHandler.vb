''' <summary>
''' Exports the bridge template's model to the running bridge program through its API (BelvoTec).
''' </summary>
Public Class xZENLELIXBridgeHandler
    ''' <summary>The program's registered application object (its ProgID).</summary>
    Public Const ProgID As String = "ZENLELIX.SAP2000.API.SapObject"

    ''' <summary>Exports to the program running as inProgramName in process inProcessID, in its database units inDBUnits (eUnits).</summary>
    Public Shared Function ExportToSAPModel(ByVal inModel As BriviNor.Core.cSapModel, ByVal inProgramName As String, ByVal inProcessID As Integer, ByVal inDBUnits As Integer, ByVal inNewModel As Boolean) As Integer
        ' The helper's GetObjectProcess looks the program up by the name and process ID passed in.
        ' When it gives Nothing, FindRegisteredProgram is tried with the same pair. Whatever comes
        ' back, even Nothing, goes on to Export, which reports a missing program.
        Dim helper As BelvoTec.cHelper = New BelvoTec.Helper
        Dim oapi As BelvoTec.cOAPI = helper.GetObjectProcess(inProgramName, inProcessID)
        If oapi Is Nothing Then oapi = TryCast(cModelExport.FindRegisteredProgram(GetType(BelvoTec.cOAPI), inProgramName, inProcessID), BelvoTec.cOAPI)
        Return Export(oapi, inModel, inDBUnits, inNewModel)
    End Function

    ''' <summary>Exports to the active program, in its present units.</summary>
    Public Shared Function ExportToSAPModel(ByVal inModel As BriviNor.Core.cSapModel, ByVal inNewModel As Boolean) As Integer
        Dim helper As BelvoTec.cHelper = New BelvoTec.Helper
        ' This overload finds the instance by the ProgID constant rather than by a process ID. It
        ' passes 0 as the units, so Export leaves the program's present units as they are.
        Dim oapi As BelvoTec.cOAPI = helper.GetObject(ProgID)
        If oapi Is Nothing Then oapi = TryCast(cModelExport.FindRegisteredProgram(GetType(BelvoTec.cOAPI), ProgID), BelvoTec.cOAPI)
        Return Export(oapi, inModel, 0, inNewModel)
    End Function

    ''' <summary>
    ''' This returns 1 after showing a message when no program object was found. Otherwise it
    ''' returns whatever cModelExport.Write returns.
    ''' </summary>
    Private Shared Function Export(ByVal inOAPI As BelvoTec.cOAPI, ByVal inModel As BriviNor.Core.cSapModel, ByVal inDBUnits As Integer, ByVal inNewModel As Boolean) As Integer
        If inOAPI Is Nothing Then
            xApp.ShowMessage("The bridge program is not running; the model was not exported.")
            Return 1
        End If
        Dim sm As BelvoTec.cSapModel = inOAPI.SapModel
        ' InitializeNewModel runs before SetPresentUnits, so a new model starts in inDBUnits.
        ' Present units are set only for values above 0, so the 0 from the parameterless overload
        ' leaves them unchanged.
        If inNewModel Then sm.InitializeNewModel(CType(inDBUnits, SAP2000v20.eUnits))
        If inDBUnits > 0 Then sm.SetPresentUnits(CType(inDBUnits, SAP2000v20.eUnits))
        ' cModelExport gets the program's object collections here. Frame sections and cables go
        ' through the delegates assigned below, which capture propFrame and cableObj.
        Dim exp As New cModelExport With {.PointObj = sm.PointObj, .FrameObj = sm.FrameObj, .AreaObj = sm.AreaObj,
            .PropMaterial = sm.PropMaterial, .PropArea = sm.PropArea, .PropCable = sm.PropCable, .GroupDef = sm.GroupDef}
        Dim propFrame = sm.PropFrame
        Dim cableObj = sm.CableObj
        exp.SetFrameSection = Function(n, m, p) SetSection(propFrame, n, m, p)
        ' c(0) to c(5) go to AddByCoord in that order, and name is passed on through the lambda's
        ' ByRef parameter.
        exp.AddCable = Function(c, prop, user, ByRef name) cableObj.AddByCoord(c(0), c(1), c(2), c(3), c(4), c(5), name, prop, user)
        exp.AssignCableGroup = Function(n, g) cableObj.SetGroupAssign(n, g)
        Dim ret = exp.Write(inModel)
        ' RefreshView runs whatever Write returned, so the view shows whatever part of the model
        ' was written.
        sm.View.RefreshView()
        Return ret
    End Function

    ''' <summary>
    ''' Circular, CircularHollow and RectangularHollow choose circle, pipe and tube. Every other
    ''' SectionType value, including unlisted ones, falls through to a solid rectangle of T3 by T2.
    ''' </summary>
    Private Shared Function SetSection(ByVal inProp As BelvoTec.cPropFrame, ByVal inName As String, ByVal inMat As String, ByVal p As cSAPFrameProp) As Integer
        Select Case p.SectionType
            Case eFrameSectionTypes.Circular : Return inProp.SetCircle(inName, inMat, p.T3)
            Case eFrameSectionTypes.CircularHollow : Return inProp.SetPipe(inName, inMat, p.T3, p.WallT)
            ' The tube gets the same WallT for both of its thickness arguments.
            Case eFrameSectionTypes.RectangularHollow : Return inProp.SetTube(inName, inMat, p.T3, p.T2, p.WallT, p.WallT)
            Case Else : Return inProp.SetRectangle(inName, inMat, p.T3, p.T2)
        End Select
    End Function
End Class
