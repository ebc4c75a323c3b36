''' <summary>
''' Wraps an inner object behind the cBridgeDesignCallBack interface and behind a set of
''' bridge-design code interfaces, with one class per interface, each deriving from cWrapper(Of T)
''' where T is the interface it implements. Every method except the constructors takes its
''' arguments, hands them in the same order to the same-named member of ObjInner, and returns that
''' member's Integer result unchanged, so status codes and ByRef outputs are produced by the inner
''' object, not here. The one piece of local state is the cached SapModel wrapper in
''' wBridgeDesignCallBack, built on first read and reused afterwards. Each class is created through
''' New(objInner, version), which only passes both values to the cWrapper base.
''' </summary>
Friend Class wBridgeDesignCallBack
	Inherits cWrapper(Of cBridgeDesignCallBack)
	Implements cBridgeDesignCallBack
	''' <summary>
	''' Members here are Private yet still reachable, because Implements binds them to the
	''' interface: callers holding a cBridgeDesignCallBack reference reach them, while code holding
	''' the wrapper's own type does not. RequestName and KType go to the inner call as received, and
	''' its Integer status is returned as is.
	''' </summary>
	Private Function DeleteDesignCheckByteArray(ByVal RequestName As String, ByVal KType As Integer) As Integer Implements cBridgeDesignCallBack.DeleteDesignCheckByteArray
		Return ObjInner.DeleteDesignCheckByteArray(RequestName, KType)
	End Function
	''' <summary>
	''' Same shape as DeleteDesignCheckByteArray but keyed by Name and KType; nothing is validated
	''' here, so an empty or unknown Name is handled entirely by the inner call.
	''' </summary>
	Private Function DeleteSteelBridgeByteArray(ByVal Name As String, ByVal KType As Integer) As Integer Implements cBridgeDesignCallBack.DeleteSteelBridgeByteArray
		Return ObjInner.DeleteSteelBridgeByteArray(Name, KType)
	End Function
	''' <summary>
	''' MyDesignCheckObj is a ByRef Object, so if the inner call assigns a new object to it, the
	''' caller's variable can end up holding that object once the call returns.
	''' </summary>
	Private Function DisplaySteelDesignTable(ByVal Name As String, ByRef MyDesignCheckObj As Object) As Integer Implements cBridgeDesignCallBack.DisplaySteelDesignTable
		Return ObjInner.DisplaySteelDesignTable(Name, MyDesignCheckObj)
	End Function
	''' <summary>
	''' Takes no arguments and returns the inner Integer status directly; any prompt or file
	''' handling happens entirely inside the inner call.
	''' </summary>
	Private Function FileSaveAs() As Integer Implements cBridgeDesignCallBack.FileSaveAs
		Return ObjInner.FileSaveAs()
	End Function
	''' <summary>
	''' Flag, Version and Stream are ByRef so the inner call can fill them; the caller should read
	''' the returned Integer before trusting them, since this wrapper does not check it or clear the
	''' outputs on failure.
	''' </summary>
	Private Function GetDesignCheckByteArray(ByVal RequestName As String, ByVal KType As Integer, ByRef Flag As Integer, ByRef Version As Integer, ByRef Stream() As Byte) As Integer Implements cBridgeDesignCallBack.GetDesignCheckByteArray
		Return ObjInner.GetDesignCheckByteArray(RequestName, KType, Flag, Version, Stream)
	End Function
	''' <summary>
	''' Mirrors GetDesignCheckByteArray with Name in place of RequestName; the same ByRef Flag,
	''' Version and Stream outputs are passed through in the same order.
	''' </summary>
	Private Function GetSteelBridgeByteArray(ByVal Name As String, ByVal KType As Integer, ByRef Flag As Integer, ByRef Version As Integer, ByRef Stream() As Byte) As Integer Implements cBridgeDesignCallBack.GetSteelBridgeByteArray
		Return ObjInner.GetSteelBridgeByteArray(Name, KType, Flag, Version, Stream)
	End Function
	''' <summary>
	''' Cached SapModel wrapper: Nothing until SapModel is first read, then holds the single
	''' wSapModel instance that every later read returns.
	''' </summary>
	Private m_SapModel As wSapModel
	''' <summary>
	''' Exposed only through cBridgeDesignCallBack.SapModel; it is ReadOnly, so the cache can be set
	''' only by the lazy step inside the getter.
	''' </summary>
	Private ReadOnly Property SapModel As cSapModel Implements cBridgeDesignCallBack.SapModel
		Get
			' On first read, SafeProp is given a selector for the inner object's SapModel, and the
			' result is wrapped in a new wSapModel along with OAPIVersionNumberGUI. New never
			' yields Nothing, so after one read the test is False and the same wrapper is reused,
			' so two reads return the identical object.
			If m_SapModel Is Nothing Then m_SapModel = New wSapModel(SafeProp(Of cSapModel)(Function(t) t.SapModel), OAPIVersionNumberGUI)
			Return m_SapModel
		End Get
	End Property
	''' <summary>
	''' The save counterpart of GetDesignCheckByteArray: Version here is an input (ByVal), while
	''' Stream stays ByRef, so if the inner call reassigns the array, the caller's variable follows.
	''' </summary>
	Private Function SaveDesignCheckByteArray(ByVal RequestName As String, ByVal KType As Integer, ByVal Version As Integer, ByRef Stream() As Byte) As Integer Implements cBridgeDesignCallBack.SaveDesignCheckByteArray
		Return ObjInner.SaveDesignCheckByteArray(RequestName, KType, Version, Stream)
	End Function
	''' <summary>
	''' Same pattern as SaveDesignCheckByteArray, keyed by Name and KType; the byte array is passed
	''' on without any length or content check.
	''' </summary>
	Private Function SaveSteelBridgeByteArray(ByVal Name As String, ByVal KType As Integer, ByVal Version As Integer, ByRef Stream() As Byte) As Integer Implements cBridgeDesignCallBack.SaveSteelBridgeByteArray
		Return ObjInner.SaveSteelBridgeByteArray(Name, KType, Version, Stream)
	End Function
	''' <summary>
	''' Parameterless pass-through; the returned Integer is the inner call's own result.
	''' </summary>
	Private Function UnlockModel() As Integer Implements cBridgeDesignCallBack.UnlockModel
		Return ObjInner.UnlockModel()
	End Function
	''' <summary>
	''' Segment-definition read: unlike the design-check getters there is no KType, and a ByRef
	''' Available comes first instead of Flag; Version and Stream are ByRef outputs as well.
	''' </summary>
	Private Function GetSegmentDefinitionByteArray(ByVal Name As String, ByRef Available As Integer, ByRef Version As Integer, ByRef Stream() As Byte) As Integer Implements cBridgeDesignCallBack.GetSegmentDefinitionByteArray
		Return ObjInner.GetSegmentDefinitionByteArray(Name, Available, Version, Stream)
	End Function
	''' <summary>
	''' Pairs with GetSegmentDefinitionByteArray: Version goes in ByVal, Stream is passed on as
	''' received.
	''' </summary>
	Private Function SaveSegmentDefinitionByteArray(ByVal Name As String, ByVal Version As Integer, ByRef Stream() As Byte) As Integer Implements cBridgeDesignCallBack.SaveSegmentDefinitionByteArray
		Return ObjInner.SaveSegmentDefinitionByteArray(Name, Version, Stream)
	End Function
	''' <summary>
	''' Both OpenForm overloads implement the interface's matching overloads. For a call with one
	''' argument, Visual Basic prefers this overload, because it needs no optional parameter filled,
	''' so the inner one-argument OpenForm is used.
	''' </summary>
	Private Function OpenForm(ByVal FormNumber As Integer) As Integer Implements cBridgeDesignCallBack.OpenForm
		Return ObjInner.OpenForm(FormNumber)
	End Function
	''' <summary>
	''' Chosen when ForNamedSet is supplied; the value is forwarded unchanged to the inner
	''' two-argument OpenForm.
	''' </summary>
	Private Function OpenForm(ByVal FormNumber As Integer, Optional ByVal ForNamedSet As Integer = 0) As Integer Implements cBridgeDesignCallBack.OpenForm
		Return ObjInner.OpenForm(FormNumber, ForNamedSet)
	End Function
	''' <summary>
	''' Same parameter shape as GetSegmentDefinitionByteArray: Name in, Available, Version and
	''' Stream out through ByRef.
	''' </summary>
	Private Function GetILMByteArray(ByVal Name As String, ByRef Available As Integer, ByRef Version As Integer, ByRef Stream() As Byte) As Integer Implements cBridgeDesignCallBack.GetILMByteArray
		Return ObjInner.GetILMByteArray(Name, Available, Version, Stream)
	End Function
	''' <summary>
	''' Write side of GetILMByteArray, with the same Name, Version and Stream ordering as
	''' SaveSegmentDefinitionByteArray.
	''' </summary>
	Private Function SaveILMByteArray(ByVal Name As String, ByVal Version As Integer, ByRef Stream() As Byte) As Integer Implements cBridgeDesignCallBack.SaveILMByteArray
		Return ObjInner.SaveILMByteArray(Name, Version, Stream)
	End Function
	''' <summary>
	''' NamedSetTable is a ByRef DataTable: the inner call receives the caller's table reference and
	''' may replace it, and TblVersion travels ByVal alongside it.
	''' </summary>
	Private Function NamedSetCalcReportSaveTable(ByVal TblVersion As Integer, ByRef NamedSetTable As System.Data.DataTable) As Integer Implements cBridgeDesignCallBack.NamedSetCalcReportSaveTable
		Return ObjInner.NamedSetCalcReportSaveTable(TblVersion, NamedSetTable)
	End Function
	''' <summary>
	''' NSetAvailable and TblVersion are ByRef outputs here, whereas the save call takes the version
	''' ByVal; the table may be replaced by the inner call.
	''' </summary>
	Private Function NamedSetCalcReportGetTable(ByRef NSetAvailable As Integer, ByRef TblVersion As Integer, ByRef NamedSetTable As System.Data.DataTable) As Integer Implements cBridgeDesignCallBack.NamedSetCalcReportGetTable
		Return ObjInner.NamedSetCalcReportGetTable(NSetAvailable, TblVersion, NamedSetTable)
	End Function
	''' <summary>
	''' Parameterless; it targets the same calc-report table handled by the save and get methods
	''' above, without naming it.
	''' </summary>
	Private Function NamedSetCalcReportDeleteTable() As Integer Implements cBridgeDesignCallBack.NamedSetCalcReportDeleteTable
		Return ObjInner.NamedSetCalcReportDeleteTable()
	End Function
	''' <summary>
	''' DataSet counterpart of NamedSetCalcReportSaveTable: DSVersion in, DSJobScript passed ByRef.
	''' </summary>
	Private Function JobScriptSaveDataSet(ByVal DSVersion As Integer, ByRef DSJobScript As System.Data.DataSet) As Integer Implements cBridgeDesignCallBack.JobScriptSaveDataSet
		Return ObjInner.JobScriptSaveDataSet(DSVersion, DSJobScript)
	End Function
	''' <summary>
	''' Returns availability and version through ByRef DSAvailable and DSVersion, and the data set
	''' through ByRef DSJobScript; all three come straight from the inner call.
	''' </summary>
	Private Function JobScriptGetDataSet(ByRef DSAvailable As Integer, ByRef DSVersion As Integer, ByRef DSJobScript As System.Data.DataSet) As Integer Implements cBridgeDesignCallBack.JobScriptGetDataSet
		Return ObjInner.JobScriptGetDataSet(DSAvailable, DSVersion, DSJobScript)
	End Function
	''' <summary>
	''' No arguments; the result is whatever status the inner JobScriptDeleteDataSet reports.
	''' </summary>
	Private Function JobScriptDeleteDataSet() As Integer Implements cBridgeDesignCallBack.JobScriptDeleteDataSet
		Return ObjInner.JobScriptDeleteDataSet()
	End Function
	''' <summary>
	''' Same save shape as JobScriptSaveDataSet, applied to the DSGeomCntrl data set.
	''' </summary>
	Private Function GeomCntrlSaveDataSet(ByVal DSVersion As Integer, ByRef DSGeomCntrl As System.Data.DataSet) As Integer Implements cBridgeDesignCallBack.GeomCntrlSaveDataSet
		Return ObjInner.GeomCntrlSaveDataSet(DSVersion, DSGeomCntrl)
	End Function
	''' <summary>
	''' Same get shape as JobScriptGetDataSet; DSAvailable, DSVersion and DSGeomCntrl are all filled
	''' by the inner call.
	''' </summary>
	Private Function GeomCntrlGetDataSet(ByRef DSAvailable As Integer, ByRef DSVersion As Integer, ByRef DSGeomCntrl As System.Data.DataSet) As Integer Implements cBridgeDesignCallBack.GeomCntrlGetDataSet
		Return ObjInner.GeomCntrlGetDataSet(DSAvailable, DSVersion, DSGeomCntrl)
	End Function
	''' <summary>
	''' Parameterless delete matching the two GeomCntrl methods above.
	''' </summary>
	Private Function GeomCntrlDeleteDataSet() As Integer Implements cBridgeDesignCallBack.GeomCntrlDeleteDataSet
		Return ObjInner.GeomCntrlDeleteDataSet()
	End Function
	''' <summary>
	''' The get comes before the save here, but the contract is the same as the other DataSet
	''' getters: DSAvailable, DSVersion and DSet are ByRef outputs.
	''' </summary>
	Private Function NSTableExportGetDataSet(ByRef DSAvailable As Integer, ByRef DSVersion As Integer, ByRef DSet As System.Data.DataSet) As Integer Implements cBridgeDesignCallBack.NSTableExportGetDataSet
		Return ObjInner.NSTableExportGetDataSet(DSAvailable, DSVersion, DSet)
	End Function
	''' <summary>
	''' DSVersion is passed ByVal and DSet ByRef, matching the other DataSet save methods.
	''' </summary>
	Private Function NSTableExportSaveDataSet(ByVal DSVersion As Integer, ByRef DSet As System.Data.DataSet) As Integer Implements cBridgeDesignCallBack.NSTableExportSaveDataSet
		Return ObjInner.NSTableExportSaveDataSet(DSVersion, DSet)
	End Function
	''' <summary>
	''' Completes the NSTableExport get, save and delete trio; it takes no arguments.
	''' </summary>
	Private Function NSTableExportDeleteDataSet() As Integer Implements cBridgeDesignCallBack.NSTableExportDeleteDataSet
		Return ObjInner.NSTableExportDeleteDataSet()
	End Function
	''' <summary>
	''' ActionType is an eNamedSetType value passed unchanged. nMessages, StatusMessage and
	''' StatusType come back ByRef from the inner call, so the caller should take the message count
	''' from nMessages rather than assume the array lengths.
	''' </summary>
	Private Function RunJobAction(ByVal ActionType As eNamedSetType, ByVal NSetName As String, ByVal AbsPath As String, ByRef nMessages As Integer, ByRef StatusMessage() As String, ByRef StatusType() As Integer) As Integer Implements cBridgeDesignCallBack.RunJobAction
		Return ObjInner.RunJobAction(ActionType, NSetName, AbsPath, nMessages, StatusMessage, StatusType)
	End Function
	''' <summary>
	''' TableKey, TableVersion and Originator are inputs. FieldsKeysIncluded, NumberRecords and
	''' TableData are ByRef, so the inner call can size and fill them for the caller.
	''' </summary>
	Private Function GetTableData(ByVal TableKey As String, ByVal TableVersion As Integer, ByVal Originator As Integer, ByRef FieldsKeysIncluded() As String, ByRef NumberRecords As Integer, ByRef TableData() As String) As Integer Implements cBridgeDesignCallBack.GetTableData
		Return ObjInner.GetTableData(TableKey, TableVersion, Originator, FieldsKeysIncluded, NumberRecords, TableData)
	End Function
	''' <summary>
	''' Has exactly the same parameter list as GetTableData, including ByRef arrays and a ByRef
	''' NumberRecords, so the inner call may write back to the caller's variables even on this set
	''' path.
	''' </summary>
	Private Function SetTableData(ByVal TableKey As String, ByVal TableVersion As Integer, ByVal Originator As Integer, ByRef FieldsKeysIncluded() As String, ByRef NumberRecords As Integer, ByRef TableData() As String) As Integer Implements cBridgeDesignCallBack.SetTableData
		Return ObjInner.SetTableData(TableKey, TableVersion, Originator, FieldsKeysIncluded, NumberRecords, TableData)
	End Function
	''' <summary>
	''' All three parameters are ByVal, so the only thing returned is the Integer status;
	''' FlagExportFormat is forwarded without any range check.
	''' </summary>
	Private Function ExportSectionDesignerGraphics(ByVal PropertyName As String, ByVal PathAndFile As String, ByVal FlagExportFormat As Integer) As Integer Implements cBridgeDesignCallBack.ExportSectionDesignerGraphics
		Return ObjInner.ExportSectionDesignerGraphics(PropertyName, PathAndFile, FlagExportFormat)
	End Function
	''' <summary>
	''' Takes 20 parameters: four ByVal inputs (FrameName, NumberStation, DemandStationList,
	''' ResistanceFrameProperty) and sixteen ByRef outputs from NumberPMPoints to ControllingStepNo.
	''' DemandStationList is ByVal, so the caller's variable keeps referring to its own array
	''' whatever the inner call assigns to its parameter.
	''' </summary>
	Private Function GetFramePMCurveBiaxialResults(ByVal FrameName As String, ByVal NumberStation As Integer, ByVal DemandStationList() As Integer, ByVal ResistanceFrameProperty As String, ByRef NumberPMPoints As Integer, ByRef ResistanceP() As Double, ByRef ResistanceM23() As Double, ByRef PMAngle As Double, ByRef ControllingDemandP As Double, ByRef ControllingDemandM33 As Double, ByRef ControllingDemandM22 As Double, ByRef ControllingDemandM23 As Double, ByRef ControllingCapP As Double, ByRef ControllingCapM23 As Double, ByRef ControllingPhi As Double, ByRef DoverC As Double, ByRef ControllingStation As Integer, ByRef ControllingCombo As String, ByRef ControllingStepType As String, ByRef ControllingStepNo As String) As Integer Implements cBridgeDesignCallBack.GetFramePMCurveBiaxialResults
		' Arguments are forwarded in declaration order; the position of each ByRef output must
		' line up with the inner signature, since a swap between two same-typed Doubles here would
		' compile silently.
		Return ObjInner.GetFramePMCurveBiaxialResults(FrameName, NumberStation, DemandStationList, ResistanceFrameProperty, NumberPMPoints, ResistanceP, ResistanceM23, PMAngle, ControllingDemandP, ControllingDemandM33, ControllingDemandM22, ControllingDemandM23, ControllingCapP, ControllingCapM23, ControllingPhi, DoverC, ControllingStation, ControllingCombo, ControllingStepType, ControllingStepNo)
	End Function
	''' <summary>
	''' Six ByVal inputs (adding FlagMomentAxis and MaxNumberDemandResults) and fourteen ByRef
	''' outputs. Unlike the biaxial form, DoverC is an array here, alongside DemandP, DemandM,
	''' Combo, StepType, StepNo, Station, CapP and CapM.
	''' </summary>
	Private Function GetFramePMCurveUniaxialResults(ByVal FrameName As String, ByVal NumberStation As Integer, ByVal DemandStationList() As Integer, ByVal ResistanceFrameProperty As String, ByVal FlagMomentAxis As Integer, ByVal MaxNumberDemandResults As Integer, ByRef NumberPMPoints As Integer, ByRef ResistanceP() As Double, ByRef ResistanceM() As Double, ByRef PMAngle As Double, ByRef NumberDemandPoints As Integer, ByRef DemandP() As Double, ByRef DemandM() As Double, ByRef DoverC() As Double, ByRef Combo() As String, ByRef StepType() As String, ByRef StepNo() As String, ByRef Station() As Integer, ByRef CapP() As Double, ByRef CapM() As Double) As Integer Implements cBridgeDesignCallBack.GetFramePMCurveUniaxialResults
		Return ObjInner.GetFramePMCurveUniaxialResults(FrameName, NumberStation, DemandStationList, ResistanceFrameProperty, FlagMomentAxis, MaxNumberDemandResults, NumberPMPoints, ResistanceP, ResistanceM, PMAngle, NumberDemandPoints, DemandP, DemandM, DoverC, Combo, StepType, StepNo, Station, CapP, CapM)
	End Function
	''' <summary>
	''' ResistanceFrameProperty is the only input; the three material names, three areas and epsCL,
	''' epsCT, phiCL and phiTL are all ByRef outputs set by the inner call.
	''' </summary>
	Private Function GetFramePMMaterials(ByVal ResistanceFrameProperty As String, ByRef ConcMaterial As String, ByRef RebarMaterial As String, ByRef TendonMaterial As String, ByRef AreaConcrete As Double, ByRef AreaRebar As Double, ByRef AreaTendon As Double, ByRef epsCL As Double, ByRef epsCT As Double, ByRef phiCL As Double, ByRef phiTL As Double) As Integer Implements cBridgeDesignCallBack.GetFramePMMaterials
		Return ObjInner.GetFramePMMaterials(ResistanceFrameProperty, ConcMaterial, RebarMaterial, TendonMaterial, AreaConcrete, AreaRebar, AreaTendon, epsCL, epsCT, phiCL, phiTL)
	End Function
	''' <summary>
	''' Same parameter shape as GetDesignCheckByteArray: RequestName and KType in, Flag, Version and
	''' Stream out.
	''' </summary>
	Private Function GetColumnCheckByteArray(ByVal RequestName As String, ByVal KType As Integer, ByRef Flag As Integer, ByRef Version As Integer, ByRef Stream() As Byte) As Integer Implements cBridgeDesignCallBack.GetColumnCheckByteArray
		Return ObjInner.GetColumnCheckByteArray(RequestName, KType, Flag, Version, Stream)
	End Function
	''' <summary>
	''' Same shape as SaveDesignCheckByteArray; Version is ByVal and Stream ByRef.
	''' </summary>
	Private Function SaveColumnCheckByteArray(ByVal RequestName As String, ByVal KType As Integer, ByVal Version As Integer, ByRef Stream() As Byte) As Integer Implements cBridgeDesignCallBack.SaveColumnCheckByteArray
		Return ObjInner.SaveColumnCheckByteArray(RequestName, KType, Version, Stream)
	End Function
	''' <summary>
	''' Same shape as NamedSetCalcReportSaveTable, forwarded to the inner Sub variant.
	''' </summary>
	Private Function NamedSetCalcReportSubSaveTable(ByVal TblVersion As Integer, ByRef NamedSetTable As System.Data.DataTable) As Integer Implements cBridgeDesignCallBack.NamedSetCalcReportSubSaveTable
		Return ObjInner.NamedSetCalcReportSubSaveTable(TblVersion, NamedSetTable)
	End Function
	''' <summary>
	''' Same ByRef outputs as NamedSetCalcReportGetTable: NSetAvailable, TblVersion and
	''' NamedSetTable.
	''' </summary>
	Private Function NamedSetCalcReportSubGetTable(ByRef NSetAvailable As Integer, ByRef TblVersion As Integer, ByRef NamedSetTable As System.Data.DataTable) As Integer Implements cBridgeDesignCallBack.NamedSetCalcReportSubGetTable
		Return ObjInner.NamedSetCalcReportSubGetTable(NSetAvailable, TblVersion, NamedSetTable)
	End Function
	''' <summary>
	''' Parameterless delete for the Sub variant of the calc-report table.
	''' </summary>
	Private Function NamedSetCalcReportSubDeleteTable() As Integer Implements cBridgeDesignCallBack.NamedSetCalcReportSubDeleteTable
		Return ObjInner.NamedSetCalcReportSubDeleteTable()
	End Function
	''' <summary>
	''' Extends ExportSectionDesignerGraphics with PicWidth, PicHeight, ShowAxes and ShowGrid,
	''' inserted between PropertyName and PathAndFile; all are ByVal Integers and are passed on
	''' without checks.
	''' </summary>
	Private Function ExportSectionDesignerGraphics_1(ByVal PropertyName As String, ByVal PicWidth As Integer, ByVal PicHeight As Integer, ByVal ShowAxes As Integer, ByVal ShowGrid As Integer, ByVal PathAndFile As String, ByVal FlagExportFormat As Integer) As Integer Implements cBridgeDesignCallBack.ExportSectionDesignerGraphics_1
		Return ObjInner.ExportSectionDesignerGraphics_1(PropertyName, PicWidth, PicHeight, ShowAxes, ShowGrid, PathAndFile, FlagExportFormat)
	End Function
	''' <summary>
	''' Extends GetFramePMCurveBiaxialResults with RequestName, BentIndex and Colnumber in front. It
	''' also adds six ByRef outputs (NominalDemandM33, NominalDemandM22, deltaB33, deltaB22,
	''' deltaS33, deltaS22) between ControllingDemandP and ControllingDemandM33, for 28 parameters
	''' in all.
	''' </summary>
	Private Function GetFramePMCurveBiaxialResults_1(ByVal RequestName As String, ByVal BentIndex As Integer, ByVal Colnumber As Integer, ByVal NumberStation As Integer, ByVal DemandStationList() As Integer, ByVal ResistanceFrameProperty As String, ByRef NumberPMPoints As Integer, ByRef ResistanceP() As Double, ByRef ResistanceM23() As Double, ByRef PMAngle As Double, ByRef ControllingDemandP As Double, ByRef NominalDemandM33 As Double, ByRef NominalDemandM22 As Double, ByRef deltaB33 As Double, ByRef deltaB22 As Double, ByRef deltaS33 As Double, ByRef deltaS22 As Double, ByRef ControllingDemandM33 As Double, ByRef ControllingDemandM22 As Double, ByRef ControllingDemandM23 As Double, ByRef ControllingCapP As Double, ByRef ControllingCapM23 As Double, ByRef ControllingPhi As Double, ByRef DoverC As Double, ByRef ControllingStation As Integer, ByRef ControllingCombo As String, ByRef ControllingStepType As String, ByRef ControllingStepNo As String) As Integer Implements cBridgeDesignCallBack.GetFramePMCurveBiaxialResults_1
		' The 28 arguments are passed in declaration order; keep the nominal and delta outputs in
		' the same slots as the inner signature when editing.
		Return ObjInner.GetFramePMCurveBiaxialResults_1(RequestName, BentIndex, Colnumber, NumberStation, DemandStationList, ResistanceFrameProperty, NumberPMPoints, ResistanceP, ResistanceM23, PMAngle, ControllingDemandP, NominalDemandM33, NominalDemandM22, deltaB33, deltaB22, deltaS33, deltaS22, ControllingDemandM33, ControllingDemandM22, ControllingDemandM23, ControllingCapP, ControllingCapM23, ControllingPhi, DoverC, ControllingStation, ControllingCombo, ControllingStepType, ControllingStepNo)
	End Function
	''' <summary>
	''' Extends GetFramePMCurveUniaxialResults with RequestName, BentIndex and Colnumber in front,
	''' and inserts the ByRef arrays NominalM, deltaB and deltaS between DemandP and DemandM, for 25
	''' parameters.
	''' </summary>
	Private Function GetFramePMCurveUniaxialResults_1(ByVal RequestName As String, ByVal BentIndex As Integer, ByVal Colnumber As Integer, ByVal NumberStation As Integer, ByVal DemandStationList() As Integer, ByVal ResistanceFrameProperty As String, ByVal FlagMomentAxis As Integer, ByVal MaxNumberDemandResults As Integer, ByRef NumberPMPoints As Integer, ByRef ResistanceP() As Double, ByRef ResistanceM() As Double, ByRef PMAngle As Double, ByRef NumberDemandPoints As Integer, ByRef DemandP() As Double, ByRef NominalM() As Double, ByRef deltaB() As Double, ByRef deltaS() As Double, ByRef DemandM() As Double, ByRef DoverC() As Double, ByRef Combo() As String, ByRef StepType() As String, ByRef StepNo() As String, ByRef Station() As Integer, ByRef CapP() As Double, ByRef CapM() As Double) As Integer Implements cBridgeDesignCallBack.GetFramePMCurveUniaxialResults_1
		Return ObjInner.GetFramePMCurveUniaxialResults_1(RequestName, BentIndex, Colnumber, NumberStation, DemandStationList, ResistanceFrameProperty, FlagMomentAxis, MaxNumberDemandResults, NumberPMPoints, ResistanceP, ResistanceM, PMAngle, NumberDemandPoints, DemandP, NominalM, deltaB, deltaS, DemandM, DoverC, Combo, StepType, StepNo, Station, CapP, CapM)
	End Function
	''' <summary>
	''' Same as GetFramePMMaterials with RequestName added in front; the ten outputs keep their
	''' order.
	''' </summary>
	Private Function GetFramePMMaterials_1(ByVal RequestName As String, ByVal ResistanceFrameProperty As String, ByRef ConcMaterial As String, ByRef RebarMaterial As String, ByRef TendonMaterial As String, ByRef AreaConcrete As Double, ByRef AreaRebar As Double, ByRef AreaTendon As Double, ByRef epsCL As Double, ByRef epsCT As Double, ByRef phiCL As Double, ByRef phiTL As Double) As Integer Implements cBridgeDesignCallBack.GetFramePMMaterials_1
		Return ObjInner.GetFramePMMaterials_1(RequestName, ResistanceFrameProperty, ConcMaterial, RebarMaterial, TendonMaterial, AreaConcrete, AreaRebar, AreaTendon, epsCL, epsCT, phiCL, phiTL)
	End Function
	''' <summary>
	''' BarCount comes back ByRef together with seven per-bar arrays (XCenter, YCenter, BarSize,
	''' BarDiam, BarArea, Spacing, Cover); the caller should rely on BarCount rather than on the
	''' array bounds.
	''' </summary>
	Private Function GetSDReinf(ByVal RequestName As String, ByVal ResistanceFrameProperty As String, ByRef BarCount As Integer, ByRef XCenter() As Double, ByRef YCenter() As Double, ByRef BarSize() As String, ByRef BarDiam() As Double, ByRef BarArea() As Double, ByRef Spacing() As Double, ByRef Cover() As Double) As Integer Implements cBridgeDesignCallBack.GetSDReinf
		Return ObjInner.GetSDReinf(RequestName, ResistanceFrameProperty, BarCount, XCenter, YCenter, BarSize, BarDiam, BarArea, Spacing, Cover)
	End Function
	''' <summary>
	''' Eight ByVal inputs: RequestName, ResistanceFrameProperty, then F1 to F3 and M1 to M3. The
	''' remaining nine parameters, including BarCount and the BarStress, DistH, DistC and DistD
	''' arrays, are ByRef outputs.
	''' </summary>
	Private Function GetSDColumnServiceStress(ByVal RequestName As String, ByVal ResistanceFrameProperty As String, ByVal F1 As Double, ByVal F2 As Double, ByVal F3 As Double, ByVal M1 As Double, ByVal M2 As Double, ByVal M3 As Double, ByRef MaxTensConcStress As Double, ByRef ConcTensStressX As Double, ByRef ConcTensStressY As Double, ByRef BarCount As Integer, ByRef BarStress() As Double, ByRef Depth As Double, ByRef DistH() As Double, ByRef DistC() As Double, ByRef DistD() As Double) As Integer Implements cBridgeDesignCallBack.GetSDColumnServiceStress
		Return ObjInner.GetSDColumnServiceStress(RequestName, ResistanceFrameProperty, F1, F2, F3, M1, M2, M3, MaxTensConcStress, ConcTensStressX, ConcTensStressY, BarCount, BarStress, Depth, DistH, DistC, DistD)
	End Function
	''' <summary>
	''' Follows GetFramePMCurveBiaxialResults_1 but without the four delta outputs, and appends
	''' ByRef IntValues, DblValues and StrValues arrays. It ends with a ByVal Version, the only
	''' input that comes after the outputs.
	''' </summary>
	Private Function GetFramePMCurveBiaxialResults_IRC112(ByVal RequestName As String, ByVal BentIndex As Integer, ByVal Colnumber As Integer, ByVal NumberStation As Integer, ByVal DemandStationList() As Integer, ByVal ResistanceFrameProperty As String, ByRef NumberPMPoints As Integer, ByRef ResistanceP() As Double, ByRef ResistanceM23() As Double, ByRef PMAngle As Double, ByRef ControllingDemandP As Double, ByRef NominalDemandM33 As Double, ByRef NominalDemandM22 As Double, ByRef ControllingDemandM33 As Double, ByRef ControllingDemandM22 As Double, ByRef ControllingDemandM23 As Double, ByRef ControllingCapP As Double, ByRef ControllingCapM23 As Double, ByRef ControllingPhi As Double, ByRef DoverC As Double, ByRef ControllingStation As Integer, ByRef ControllingCombo As String, ByRef ControllingStepType As String, ByRef ControllingStepNo As String, ByRef IntValues() As Integer, ByRef DblValues() As Double, ByRef StrValues() As String, ByVal Version As Integer) As Integer Implements cBridgeDesignCallBack.GetFramePMCurveBiaxialResults_IRC112
		Return ObjInner.GetFramePMCurveBiaxialResults_IRC112(RequestName, BentIndex, Colnumber, NumberStation, DemandStationList, ResistanceFrameProperty, NumberPMPoints, ResistanceP, ResistanceM23, PMAngle, ControllingDemandP, NominalDemandM33, NominalDemandM22, ControllingDemandM33, ControllingDemandM22, ControllingDemandM23, ControllingCapP, ControllingCapM23, ControllingPhi, DoverC, ControllingStation, ControllingCombo, ControllingStepType, ControllingStepNo, IntValues, DblValues, StrValues, Version)
	End Function
	''' <summary>
	''' Adds the input fct_eff after M3, and many extra ByRef outputs around the shared
	''' service-stress ones, ending with the IntValues, DblValues and StrValues arrays. Unlike the
	''' biaxial _IRC112 call, it has no Version parameter.
	''' </summary>
	Private Function GetSDColumnServiceStress_IRC112(ByVal RequestName As String, ByVal ResistanceFrameProperty As String, ByVal F1 As Double, ByVal F2 As Double, ByVal F3 As Double, ByVal M1 As Double, ByVal M2 As Double, ByVal M3 As Double, ByVal fct_eff As Double, ByRef NAAngle_uncracked As Double, ByRef NAAngle_cracked As Double, ByRef Mcr As Double, ByRef MMaxCracked As Double, ByRef MaxTensConcStress As Double, ByRef ConcTensStressX As Double, ByRef ConcTensStressY As Double, ByRef BarCount As Integer, ByRef BarStress() As Double, ByRef Depth As Double, ByRef DistH() As Double, ByRef DistC() As Double, ByRef DistD() As Double, ByRef Fcr As Double, ByRef Act As Double, ByRef A_s As Double, ByRef h_cef As Double, ByRef Ac_eff As Double, ByRef Epsilon1 As Double, ByRef Epsilon2 As Double, ByRef IntValues() As Integer, ByRef DblValues() As Double, ByRef StrValues() As String) As Integer Implements cBridgeDesignCallBack.GetSDColumnServiceStress_IRC112
		Return ObjInner.GetSDColumnServiceStress_IRC112(RequestName, ResistanceFrameProperty, F1, F2, F3, M1, M2, M3, fct_eff, NAAngle_uncracked, NAAngle_cracked, Mcr, MMaxCracked, MaxTensConcStress, ConcTensStressX, ConcTensStressY, BarCount, BarStress, Depth, DistH, DistC, DistD, Fcr, Act, A_s, h_cef, Ac_eff, Epsilon1, Epsilon2, IntValues, DblValues, StrValues)
	End Function
	''' <summary>
	''' Its parameter list is identical to GetFramePMCurveBiaxialResults_IRC112, trailing ByVal
	''' Version included; only the inner member it calls differs.
	''' </summary>
	Private Function GetFramePMCurveBiaxialResults_Eurocode2(ByVal RequestName As String, ByVal BentIndex As Integer, ByVal Colnumber As Integer, ByVal NumberStation As Integer, ByVal DemandStationList() As Integer, ByVal ResistanceFrameProperty As String, ByRef NumberPMPoints As Integer, ByRef ResistanceP() As Double, ByRef ResistanceM23() As Double, ByRef PMAngle As Double, ByRef ControllingDemandP As Double, ByRef NominalDemandM33 As Double, ByRef NominalDemandM22 As Double, ByRef ControllingDemandM33 As Double, ByRef ControllingDemandM22 As Double, ByRef ControllingDemandM23 As Double, ByRef ControllingCapP As Double, ByRef ControllingCapM23 As Double, ByRef ControllingPhi As Double, ByRef DoverC As Double, ByRef ControllingStation As Integer, ByRef ControllingCombo As String, ByRef ControllingStepType As String, ByRef ControllingStepNo As String, ByRef IntValues() As Integer, ByRef DblValues() As Double, ByRef StrValues() As String, ByVal Version As Integer) As Integer Implements cBridgeDesignCallBack.GetFramePMCurveBiaxialResults_Eurocode2
		Return ObjInner.GetFramePMCurveBiaxialResults_Eurocode2(RequestName, BentIndex, Colnumber, NumberStation, DemandStationList, ResistanceFrameProperty, NumberPMPoints, ResistanceP, ResistanceM23, PMAngle, ControllingDemandP, NominalDemandM33, NominalDemandM22, ControllingDemandM33, ControllingDemandM22, ControllingDemandM23, ControllingCapP, ControllingCapM23, ControllingPhi, DoverC, ControllingStation, ControllingCombo, ControllingStepType, ControllingStepNo, IntValues, DblValues, StrValues, Version)
	End Function
	''' <summary>
	''' Both arguments go straight to the cWrapper base constructor; version is a Double here and is
	''' not read anywhere else in this class.
	''' </summary>
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
''' <summary>
''' Pass-through for cBD_AASHTO_LRFD_2007, which has just a numbered preference getter and setter;
''' Item is not range-checked here.
''' </summary>
Friend Class wBD_AASHTO_LRFD_2007
	Inherits cWrapper(Of cBD_AASHTO_LRFD_2007)
	Implements cBD_AASHTO_LRFD_2007
	''' <summary>
	''' Value is ByRef so the inner call can report the preference; on a nonzero status this wrapper
	''' leaves Value as whatever the inner call left it.
	''' </summary>
	Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBD_AASHTO_LRFD_2007.GetPreference
		Return ObjInner.GetPreference(Item, Value)
	End Function
	''' <summary>
	''' Value is ByVal in the setter, so the caller's variable is never changed by this call.
	''' </summary>
	Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBD_AASHTO_LRFD_2007.SetPreference
		Return ObjInner.SetPreference(Item, Value)
	End Function
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
''' <summary>
''' Same GetPreference/SetPreference pair as wBD_AASHTO_LRFD_2007, bound to cBD_AASHTO_STD_2002.
''' </summary>
Friend Class wBD_AASHTO_STD_2002
	Inherits cWrapper(Of cBD_AASHTO_STD_2002)
	Implements cBD_AASHTO_STD_2002
	Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBD_AASHTO_STD_2002.GetPreference
		Return ObjInner.GetPreference(Item, Value)
	End Function
	Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBD_AASHTO_STD_2002.SetPreference
		Return ObjInner.SetPreference(Item, Value)
	End Function
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
''' <summary>
''' Preference pass-through for cBD_BS5400, shaped like the other cBD_ wrappers.
''' </summary>
Friend Class wBD_BS5400
	Inherits cWrapper(Of cBD_BS5400)
	Implements cBD_BS5400
	Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBD_BS5400.GetPreference
		Return ObjInner.GetPreference(Item, Value)
	End Function
	Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBD_BS5400.SetPreference
		Return ObjInner.SetPreference(Item, Value)
	End Function
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
''' <summary>
''' Preference pass-through for cBD_CAN_CSA_S6_06, with the same Item and Value contract.
''' </summary>
Friend Class wBD_CAN_CSA_S6_06
	Inherits cWrapper(Of cBD_CAN_CSA_S6_06)
	Implements cBD_CAN_CSA_S6_06
	Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBD_CAN_CSA_S6_06.GetPreference
		Return ObjInner.GetPreference(Item, Value)
	End Function
	Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBD_CAN_CSA_S6_06.SetPreference
		Return ObjInner.SetPreference(Item, Value)
	End Function
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
''' <summary>
''' Preference pass-through for cBD_EUROCODE, shaped like the other cBD_ wrappers.
''' </summary>
Friend Class wBD_EUROCODE
	Inherits cWrapper(Of cBD_EUROCODE)
	Implements cBD_EUROCODE
	Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBD_EUROCODE.GetPreference
		Return ObjInner.GetPreference(Item, Value)
	End Function
	Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBD_EUROCODE.SetPreference
		Return ObjInner.SetPreference(Item, Value)
	End Function
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
''' <summary>
''' Preference pass-through for cBD_IRC2011.
''' </summary>
Friend Class wBD_IRC2011
	Inherits cWrapper(Of cBD_IRC2011)
	Implements cBD_IRC2011
	Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBD_IRC2011.GetPreference
		Return ObjInner.GetPreference(Item, Value)
	End Function
	Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBD_IRC2011.SetPreference
		Return ObjInner.SetPreference(Item, Value)
	End Function
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
''' <summary>
''' Preference pass-through for cBD_JTG_D62_2004.
''' </summary>
Friend Class wBD_JTG_D62_2004
	Inherits cWrapper(Of cBD_JTG_D62_2004)
	Implements cBD_JTG_D62_2004
	Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBD_JTG_D62_2004.GetPreference
		Return ObjInner.GetPreference(Item, Value)
	End Function
	Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBD_JTG_D62_2004.SetPreference
		Return ObjInner.SetPreference(Item, Value)
	End Function
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
''' <summary>
''' Preference pass-through for cBD_NZTA_BM.
''' </summary>
Friend Class wBD_NZTA_BM
	Inherits cWrapper(Of cBD_NZTA_BM)
	Implements cBD_NZTA_BM
	Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBD_NZTA_BM.GetPreference
		Return ObjInner.GetPreference(Item, Value)
	End Function
	Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBD_NZTA_BM.SetPreference
		Return ObjInner.SetPreference(Item, Value)
	End Function
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
''' <summary>
''' Preference pass-through for cBD_RussianSNiP, the last of the cBD_ preference wrappers.
''' </summary>
Friend Class wBD_RussianSNiP
	Inherits cWrapper(Of cBD_RussianSNiP)
	Implements cBD_RussianSNiP
	Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBD_RussianSNiP.GetPreference
		Return ObjInner.GetPreference(Item, Value)
	End Function
	Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBD_RussianSNiP.SetPreference
		Return ObjInner.SetPreference(Item, Value)
	End Function
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
''' <summary>
''' Unlike the cBD_ preference wrappers, each capacity-parameter wrapper from here on is keyed by
''' RequestName as well as Item, so the same Item number is forwarded separately for each request
''' name.
''' </summary>
Friend Class wBDRSub_AASHTO_LRFD_ColumnServiceCrack
	Inherits cWrapper(Of cBDRSub_AASHTO_LRFD_ColumnServiceCrack)
	Implements cBDRSub_AASHTO_LRFD_ColumnServiceCrack
	''' <summary>
	''' RequestName and Item select the value; Value is ByRef and is filled by the inner call.
	''' </summary>
	Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRSub_AASHTO_LRFD_ColumnServiceCrack.GetCapacityParam
		Return ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	''' <summary>
	''' The setter takes Value ByVal; RequestName is passed on as received, with no existence check
	''' here.
	''' </summary>
	Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRSub_AASHTO_LRFD_ColumnServiceCrack.SetCapacityParam
		Return ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
''' <summary>
''' Same GetCapacityParam/SetCapacityParam pair, bound to cBDRSub_AASHTO_LRFD_ColumnStrength.
''' </summary>
Friend Class wBDRSub_AASHTO_LRFD_ColumnStrength
	Inherits cWrapper(Of cBDRSub_AASHTO_LRFD_ColumnStrength)
	Implements cBDRSub_AASHTO_LRFD_ColumnStrength
	Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRSub_AASHTO_LRFD_ColumnStrength.GetCapacityParam
		Return ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRSub_AASHTO_LRFD_ColumnStrength.SetCapacityParam
		Return ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
''' <summary>
''' Same capacity-parameter pair, bound to cBDRSub_IRC_112_ColumnServiceCrack.
''' </summary>
Friend Class wBDRSub_IRC_112_ColumnServiceCrack
	Inherits cWrapper(Of cBDRSub_IRC_112_ColumnServiceCrack)
	Implements cBDRSub_IRC_112_ColumnServiceCrack
	Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRSub_IRC_112_ColumnServiceCrack.GetCapacityParam
		Return ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRSub_IRC_112_ColumnServiceCrack.SetCapacityParam
		Return ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
''' <summary>
''' Same capacity-parameter pair, bound to cBDRSub_IRC_112_ColumnStrength.
''' </summary>
Friend Class wBDRSub_IRC_112_ColumnStrength
	Inherits cWrapper(Of cBDRSub_IRC_112_ColumnStrength)
	Implements cBDRSub_IRC_112_ColumnStrength
	Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRSub_IRC_112_ColumnStrength.GetCapacityParam
		Return ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRSub_IRC_112_ColumnStrength.SetCapacityParam
		Return ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
''' <summary>
''' Same capacity-parameter pair, bound to cBDRS_AA_L_07_CBox2FlexRt.
''' </summary>
Friend Class wBDRS_AA_L_07_CBox2FlexRt
	Inherits cWrapper(Of cBDRS_AA_L_07_CBox2FlexRt)
	Implements cBDRS_AA_L_07_CBox2FlexRt
	Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_CBox2FlexRt.GetCapacityParam
		Return ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_CBox2FlexRt.SetCapacityParam
		Return ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
''' <summary>
''' Same capacity-parameter pair, bound to cBDRS_AA_L_07_CBox2MinBarRt; like every class here, its
''' constructor only forwards to cWrapper.
''' </summary>
Friend Class wBDRS_AA_L_07_CBox2MinBarRt
	Inherits cWrapper(Of cBDRS_AA_L_07_CBox2MinBarRt)
	Implements cBDRS_AA_L_07_CBox2MinBarRt
	Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_CBox2MinBarRt.GetCapacityParam
		Return ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_CBox2MinBarRt.SetCapacityParam
		Return ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
