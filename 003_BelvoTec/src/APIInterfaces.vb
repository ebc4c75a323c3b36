' Interfaces of the bridge API that no file declares, read off this library's wrappers' Implements
' clauses in the wrappers' order (DispIds follow it): cHelper (Helper), cSectionCut, cScheduler,
' cSchedulerCallBack. They differ from the analysis API's (other members, their own cSapModel).

Public Interface cHelper
    ''' <summary>
    ''' The Host members take a host name, and each Port variant adds a port number after it. The
    ''' CreateObject forms take a full path, while the ProgID forms take a registered ProgID.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(1)> Function CreateObjectHost(ByVal hostName As String, ByVal fullPath As String) As cOAPI
    <System.Runtime.InteropServices.DispId(2)> Function CreateObjectHostPort(ByVal hostName As String, ByVal portNumber As Integer, ByVal fullPath As String) As cOAPI
    <System.Runtime.InteropServices.DispId(3)> Function CreateObjectProgIDHost(ByVal hostName As String, ByVal progID As String) As cOAPI
    <System.Runtime.InteropServices.DispId(4)> Function CreateObjectProgIDHostPort(ByVal hostName As String, ByVal portNumber As Integer, ByVal progID As String) As cOAPI
    ''' <summary>
    ''' GetObjectHost and GetObjectHostPort take a host and a ProgID, where GetObject takes only a
    ''' type name.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(5)> Function GetObjectHost(ByVal hostName As String, ByVal progID As String) As cOAPI
    <System.Runtime.InteropServices.DispId(6)> Function GetObjectHostPort(ByVal hostName As String, ByVal portNumber As Integer, ByVal progID As String) As cOAPI
    <System.Runtime.InteropServices.DispId(7)> Function CreateObjectProgID(ByVal progID As String) As cOAPI
    <System.Runtime.InteropServices.DispId(8)> Function CreateObject(ByVal fullPath As String) As cOAPI
    ''' <summary>
    ''' xZENLELIXBridgeHandler calls GetObject with its ProgID constant and GetObjectProcess with a
    ''' program name and process ID. A Nothing result from either sends the handler on to
    ''' FindRegisteredProgram.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(9)> Function GetObject(ByVal typeName As String) As cOAPI
    <System.Runtime.InteropServices.DispId(10)> Function GetObjectProcess(ByVal typeName As String, ByVal pid As Integer) As cOAPI
    ''' <summary>
    ''' This is the only member here that returns a number rather than a cOAPI.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(11)> Function GetOAPIVersionNumber() As Double
End Interface

''' <summary>
''' Every member returns an Integer, and results come back through ByRef arguments. Cuts are
''' addressed by Name.
''' </summary>
Public Interface cSectionCut
    ''' <summary>
    ''' AddQuad, GetQuad and SetByQuad pass the corners as three separate X, Y and Z arrays, where
    ''' the same index across the three gives one corner.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(1)> Function AddQuad(Name As String, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double) As Integer
    <System.Runtime.InteropServices.DispId(2)> Function Delete(Name As String) As Integer
    <System.Runtime.InteropServices.DispId(3)> Function GetCutInfo(Name As String, ByRef GroupName As String, ByRef MyType As Integer, ByRef Num As Integer) As Integer
    ''' <summary>
    ''' The advanced axes come in two halves, axis and plane. Each half has an option, a coordinate
    ''' system and direction, point and vector arrays. SetLocalAxesAdvancedAnalysis takes the same
    ''' columns in the same order, so values read here line up with it positionally.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(4)> Function GetLocalAxesAdvancedAnalysis(Name As String, ByRef Active As Boolean, ByRef AxVectOpt As Integer, ByRef AxCSys As String, ByRef AxDir() As Integer, ByRef AxPt() As String, ByRef AxVect() As Double, ByRef Plane2 As Integer, ByRef PlVectOpt As Integer, ByRef PlCSys As String, ByRef PlDir() As Integer, ByRef PlPt() As String, ByRef PlVect() As Double) As Integer
    ''' <summary>
    ''' The angles come back in the order z, y, x, not x, y, z. SetLocalAxesAnalysis takes the same
    ''' order and has no IsAdvanced.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(5)> Function GetLocalAxesAnalysis(Name As String, ByRef z As Double, ByRef y As Double, ByRef x As Double, ByRef IsAdvanced As Boolean) As Integer
    <System.Runtime.InteropServices.DispId(6)> Function GetLocalAxesAngleDesign(Name As String, ByRef Angle As Double) As Integer
    <System.Runtime.InteropServices.DispId(7)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer
    <System.Runtime.InteropServices.DispId(8)> Function GetQuad(Name As String, Num As Integer, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double) As Integer
    <System.Runtime.InteropServices.DispId(9)> Function GetResultLocation(Name As String, ByRef IsDefault As Boolean, ByRef X As Double, ByRef Y As Double, ByRef Z As Double) As Integer
    <System.Runtime.InteropServices.DispId(10)> Function GetResultsSide(Name As String, ByRef Side As Integer) As Integer
    <System.Runtime.InteropServices.DispId(11)> Function SetByGroup(Name As String, GroupName As String, MyType As Integer) As Integer
    <System.Runtime.InteropServices.DispId(12)> Function SetByQuad(Name As String, GroupName As String, MyType As Integer, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double) As Integer
    <System.Runtime.InteropServices.DispId(13)> Function SetLocalAxesAdvancedAnalysis(Name As String, Active As Boolean, AxVectOpt As Integer, AxCSys As String, ByRef AxDir() As Integer, ByRef AxPt() As String, ByRef AxVect() As Double, Plane2 As Integer, PlVectOpt As Integer, PlCSys As String, ByRef PlDir() As Integer, ByRef PlPt() As String, ByRef PlVect() As Double) As Integer
    <System.Runtime.InteropServices.DispId(14)> Function SetLocalAxesAnalysis(Name As String, z As Double, y As Double, x As Double) As Integer
    <System.Runtime.InteropServices.DispId(15)> Function SetLocalAxesAngleDesign(Name As String, Angle As Double) As Integer
    ''' <summary>
    ''' X, Y and Z are optional and default to 0, so a call that passes only IsDefault sends 0, 0,
    ''' 0.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(16)> Function SetResultLocation(Name As String, IsDefault As Boolean, Optional X As Double = 0, Optional Y As Double = 0, Optional Z As Double = 0) As Integer
    <System.Runtime.InteropServices.DispId(17)> Function SetResultsSide(Name As String, Side As Integer) As Integer
End Interface

''' <summary>
''' Schedules are addressed by Name. Every member returns an Integer, and lists and task data come
''' back through ByRef arguments.
''' </summary>
Public Interface cScheduler
    <System.Runtime.InteropServices.DispId(1)> Function Add(Name As String) As Integer
    <System.Runtime.InteropServices.DispId(2)> Function Delete(Name As String) As Integer
    ''' <summary>
    ''' Count takes no arguments, so its Integer return is the only result it gives. GetNameList
    ''' reports its count through ByRef NumberNames instead.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(3)> Function Count() As Integer
    <System.Runtime.InteropServices.DispId(4)> Function ChangeName(Name As String, NewName As String) As Integer
    <System.Runtime.InteropServices.DispId(5)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer
    <System.Runtime.InteropServices.DispId(6)> Function GetLoadCaseList(Name As String, ByRef NumberLoadCases As Integer, ByRef MyLoadCase() As String) As Integer
    ''' <summary>
    ''' This returns 21 task arrays counted by NumberTasks, where entries at one index describe one
    ''' task.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(7)> Function GetScheduleData(Name As String, ByRef NumberTasks As Integer, ByRef Expanded() As Boolean, ByRef IndentLevel() As Integer, ByRef TaskName() As String, ByRef Duration() As String, ByRef CompletionDate() As Integer, ByRef Dependencies() As String, ByRef Operation() As String, ByRef IncludeSW() As Boolean, ByRef ObjectType() As String, ByRef ObjectName() As String, ByRef Details() As String, ByRef Age() As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef LoadSF() As Double, ByRef Solve() As Boolean, ByRef SaveStiffness() As Boolean, ByRef OutputID() As String, ByRef ItemType() As String, ByRef ItemName() As String, ByRef Notes() As String) As Integer
    ''' <summary>
    ''' The _1 members differ from the plain ones only in Age, which is Double instead of Integer.
    ''' Each keeps its own DispId, so a client bound to either one still resolves.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(8)> Function GetScheduleData_1(Name As String, ByRef NumberTasks As Integer, ByRef Expanded() As Boolean, ByRef IndentLevel() As Integer, ByRef TaskName() As String, ByRef Duration() As String, ByRef CompletionDate() As Integer, ByRef Dependencies() As String, ByRef Operation() As String, ByRef IncludeSW() As Boolean, ByRef ObjectType() As String, ByRef ObjectName() As String, ByRef Details() As String, ByRef Age() As Double, ByRef LoadType() As String, ByRef LoadName() As String, ByRef LoadSF() As Double, ByRef Solve() As Boolean, ByRef SaveStiffness() As Boolean, ByRef OutputID() As String, ByRef ItemType() As String, ByRef ItemName() As String, ByRef Notes() As String) As Integer
    ''' <summary>
    ''' GetScheduleParameters and SetScheduleParameters take the same 20 values in the same order.
    ''' Several of them, such as Unloading, UseEvStep and TFNoStop, travel as String.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(9)> Function GetScheduleParameters(Name As String, ByRef Unloading As String, ByRef GeoNonLin As String, ByRef MaxTotal As Integer, ByRef MaxNull As Integer, ByRef MaxIterCS As Integer, ByRef MaxIterNR As Integer, ByRef ItConvTol As Double, ByRef UseEvStep As String, ByRef EvLumpTol As Double, ByRef LSPerIter As Integer, ByRef LSTol As Double, ByRef LSStepFact As Double, ByRef StageSave As String, ByRef StageMinIns As Integer, ByRef StageMinTD As Integer, ByRef TimeDepMat As String, ByRef TFMaxIter As Integer, ByRef TFTol As Double, ByRef TFAccelFact As Double, ByRef TFNoStop As String) As Integer
    ''' <summary>
    ''' On set, NumberTasks is ByVal but the arrays stay ByRef, so the implementation may replace
    ''' the caller's arrays.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(10)> Function SetScheduleData(Name As String, NumberTasks As Integer, ByRef Expanded() As Boolean, ByRef IndentLevel() As Integer, ByRef TaskName() As String, ByRef Duration() As String, ByRef CompletionDate() As Integer, ByRef Dependencies() As String, ByRef Operation() As String, ByRef IncludeSW() As Boolean, ByRef ObjectType() As String, ByRef ObjectName() As String, ByRef Details() As String, ByRef Age() As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef LoadSF() As Double, ByRef Solve() As Boolean, ByRef SaveStiffness() As Boolean, ByRef OutputID() As String, ByRef ItemType() As String, ByRef ItemName() As String, ByRef Notes() As String) As Integer
    <System.Runtime.InteropServices.DispId(11)> Function SetScheduleData_1(Name As String, NumberTasks As Integer, ByRef Expanded() As Boolean, ByRef IndentLevel() As Integer, ByRef TaskName() As String, ByRef Duration() As String, ByRef CompletionDate() As Integer, ByRef Dependencies() As String, ByRef Operation() As String, ByRef IncludeSW() As Boolean, ByRef ObjectType() As String, ByRef ObjectName() As String, ByRef Details() As String, ByRef Age() As Double, ByRef LoadType() As String, ByRef LoadName() As String, ByRef LoadSF() As Double, ByRef Solve() As Boolean, ByRef SaveStiffness() As Boolean, ByRef OutputID() As String, ByRef ItemType() As String, ByRef ItemName() As String, ByRef Notes() As String) As Integer
    <System.Runtime.InteropServices.DispId(12)> Function SetScheduleParameters(Name As String, Unloading As String, GeoNonLin As String, MaxTotal As Integer, MaxNull As Integer, MaxIterCS As Integer, MaxIterNR As Integer, ItConvTol As Double, UseEvStep As String, EvLumpTol As Double, LSPerIter As Integer, LSTol As Double, LSStepFact As Double, StageSave As String, StageMinIns As Integer, StageMinTD As Integer, TimeDepMat As String, TFMaxIter As Integer, TFTol As Double, TFAccelFact As Double, TFNoStop As String) As Integer
End Interface

''' <summary>
''' Scheduler settings are a TimeUnits string plus a Values array counted by NumberItems. The Get
''' and Set members take the same shape.
''' </summary>
Public Interface cSchedulerCallBack
    <System.Runtime.InteropServices.DispId(1)> Function GetSchedulerSettings(Name As String, ByRef TimeUnits As String, ByRef NumberItems As Integer, ByRef Values() As Integer) As Integer
    <System.Runtime.InteropServices.DispId(2)> Function SetSchedulerSettings(Name As String, TimeUnits As String, NumberItems As Integer, ByRef Values() As Integer) As Integer
    ''' <summary>
    ''' This is this library's own cSapModel, not the analysis API's.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(3)> ReadOnly Property SapModel As cSapModel
End Interface
