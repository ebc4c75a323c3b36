''' <summary>
''' Exports a template's model to the running analysis program through its API (SAP2000v20).
''' </summary>
Public Class xSap2000Handler
    ''' <summary>The program's registered application object (its ProgID).</summary>
    Public Const ProgID As String = "ZENLELIX.SAP2000.API.SapObject"

    ''' <summary>Exports to the program running as inProgramName in process inProcessID, in its database units inDBUnits (eUnits).</summary>
    Public Shared Function ExportToSAPModel(ByVal inModel As BriviNor.Core.cSapModel, ByVal inProgramName As String, ByVal inProcessID As Integer, ByVal inDBUnits As Integer, ByVal inNewModel As Boolean) As Integer
        Dim oapi = GetObjectProcess(inProgramName, inProcessID)
        If oapi Is Nothing Then oapi = TryCast(cModelExport.FindRegisteredProgram(GetType(SAP2000v20.cOAPI), inProgramName, inProcessID), SAP2000v20.cOAPI)
        Return Export(oapi, inModel, inDBUnits, inNewModel)
    End Function

    ''' <summary>
    ''' The program's object in the running object table under "progID:pid", looked up as the bridge
    ''' API's Helper.GetObjectProcess does; Nothing where there is none or the system has no such table.
    ''' </summary>
    Private Shared Function GetObjectProcess(ByVal inProgID As String, ByVal inProcessID As Integer) As SAP2000v20.cOAPI
        Try
            Return TryCast(BelvoTec.NativeMethods.GetObjectFromROT(inProgID & ":" & inProcessID.ToString), SAP2000v20.cOAPI)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>Exports to the active program, in its present units.</summary>
    Public Shared Function ExportToSAPModel(ByVal inModel As BriviNor.Core.cSapModel, ByVal inNewModel As Boolean) As Integer
        Dim oapi As SAP2000v20.cOAPI = New SAP2000v20.Helper().GetObject(ProgID)
        If oapi Is Nothing Then oapi = TryCast(cModelExport.FindRegisteredProgram(GetType(SAP2000v20.cOAPI), ProgID), SAP2000v20.cOAPI)
        Return Export(oapi, inModel, 0, inNewModel)
    End Function

    Private Shared Function Export(ByVal inOAPI As SAP2000v20.cOAPI, ByVal inModel As BriviNor.Core.cSapModel, ByVal inDBUnits As Integer, ByVal inNewModel As Boolean) As Integer
        If inOAPI Is Nothing Then
            xApp.ShowMessage("The analysis program is not running; the model was not exported.")
            Return 1
        End If
        Dim sm As SAP2000v20.cSapModel = inOAPI.SapModel
        If inNewModel Then sm.InitializeNewModel(CType(inDBUnits, SAP2000v20.eUnits))
        If inDBUnits > 0 Then sm.SetPresentUnits(CType(inDBUnits, SAP2000v20.eUnits))
        Dim exp As New cModelExport With {.SapModel = sm, .PointObj = sm.PointObj, .FrameObj = sm.FrameObj, .AreaObj = sm.AreaObj,
            .PropMaterial = sm.PropMaterial, .PropArea = sm.PropArea, .PropCable = sm.PropCable, .GroupDef = sm.GroupDef, .ConstraintDef = sm.ConstraintDef}
        Dim propFrame = sm.PropFrame
        Dim cableObj = sm.CableObj
        exp.SetFrameSection = Function(n, m, p) SetSection(propFrame, n, m, p)
        exp.AddCable = Function(c, prop, user, ByRef name) cableObj.AddByCoord(c(0), c(1), c(2), c(3), c(4), c(5), name, prop, user)
        exp.AssignCableGroup = Function(n, g) cableObj.SetGroupAssign(n, g)
        Dim ret = exp.Write(inModel)
        sm.View.RefreshView()
        Return ret
    End Function

    Private Shared Function SetSection(ByVal inProp As SAP2000v20.cPropFrame, ByVal inName As String, ByVal inMat As String, ByVal p As cSAPFrameProp) As Integer
        Select Case p.SectionType
            Case eFrameSectionTypes.Circular : Return inProp.SetCircle(inName, inMat, p.T3)
            Case eFrameSectionTypes.CircularHollow : Return inProp.SetPipe(inName, inMat, p.T3, p.WallT)
            Case eFrameSectionTypes.RectangularHollow : Return inProp.SetTube(inName, inMat, p.T3, p.T2, p.WallT, p.WallT)
            Case Else : Return inProp.SetRectangle(inName, inMat, p.T3, p.T2)
        End Select
    End Function
End Class
