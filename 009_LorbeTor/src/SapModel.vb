Option Strict Off
Option Explicit On

''' <summary>
''' The application object of this edition of the bridge API (wOAPI implements it as LorbeTor.cOAPI);
''' the same members and DispIds as the analysis API's cOAPI, with this edition's cSapModel.
''' </summary>
Public Interface cOAPI
    <DispId(1)> Function ApplicationExit(ByVal FileSave As Boolean) As Integer
    <DispId(3)> ReadOnly Property SapModel() As cSapModel
    <DispId(4)> Function GetOAPIVersionNumber() As Double
    <DispId(5)> Function Hide() As Integer
    <DispId(6)> Function Unhide() As Integer
    <DispId(7)> Function Visible() As Boolean
    <DispId(8)> Function SetAsActiveObject() As Integer
    <DispId(9)> Function UnsetAsActiveObject() As Integer
    <DispId(2)> Function ApplicationStart(Optional ByVal Units As eUnits = eUnits.kip_in_F, Optional ByVal visible As Boolean = True, Optional ByVal FileName As String = "") As Integer
End Interface

''' <summary>
''' Starts or attaches to the program (read off Helper's Implements clauses).
''' </summary>
Public Interface cHelper
    <DispId(1)> Function CreateObjectProgID(ByVal progID As String) As cOAPI
    <DispId(2)> Function CreateObject(ByVal fullPath As String) As cOAPI
End Interface

''' <summary>
''' The model of this edition of the bridge program: its bridge parts, and the analysis parts that
''' the analysis API's wrappers (SAP2000v20) serve. Written from the callers.
''' </summary>
Public Interface cSapModel
    <DispId(1)> ReadOnly Property Analyze() As cAnalyze
    <DispId(2)> ReadOnly Property BridgeAdvancedSuper() As cBridgeAdvancedSuper
    <DispId(3)> ReadOnly Property BridgeModeler() As cBridgeModeler
    <DispId(4)> ReadOnly Property ExternalAnalysisResults() As cExternalAnalysisResults
    <DispId(5)> ReadOnly Property File() As SAP2000v20.cFile
    <DispId(6)> ReadOnly Property FrameObj() As SAP2000v20.cFrameObj
    <DispId(7)> ReadOnly Property LoadCases() As SAP2000v20.cLoadCases
    <DispId(8)> ReadOnly Property LoadPatterns() As SAP2000v20.cLoadPatterns
    <DispId(9)> ReadOnly Property PointObj() As SAP2000v20.cPointObj
    <DispId(10)> Function InitializeNewModel(Optional ByVal Units As eUnits = eUnits.kip_in_F) As Integer
    <DispId(11)> Function GetDatabaseUnits() As eUnits
    <DispId(12)> Function GetPresentUnits() As eUnits
    <DispId(13)> Function SetPresentUnits(ByVal Units As eUnits) As Integer
    <DispId(14)> Function GetModelFilename(Optional ByVal IncludePath As Boolean = True) As String
    <DispId(15)> ReadOnly Property Results() As cAnalysisResults
    <DispId(16)> ReadOnly Property BridgeDesign() As cBridgeDesign
End Interface

''' <summary>
''' Passes each cSapModel call on to the program's model (ObjInner); the part wrappers are built once,
''' from the program's matching parts or on the same channel.
''' </summary>
Friend Class wSapModel
    Inherits cWrapper(Of cSapModel)
    Implements cSapModel

    Private m_Analyze As wAnalyze
    Private m_BridgeAdvancedSuper As wBridgeAdvancedSuper
    Private m_BridgeModeler As wBridgeModeler
    Private m_ExternalAnalysisResults As wExternalAnalysisResults
    Private m_File As SAP2000v20.wFile
    Private m_FrameObj As SAP2000v20.wFrameObj
    Private m_LoadCases As SAP2000v20.wLoadCases
    Private m_LoadPatterns As SAP2000v20.wLoadPatterns
    Private m_PointObj As SAP2000v20.wPointObj
    Private m_Results As wAnalysisResults
    Private m_BridgeDesign As wBridgeDesign

    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
        m_Analyze = New wAnalyze(Me.ObjInner.Analyze)
        m_BridgeAdvancedSuper = New wBridgeAdvancedSuper(Me.ObjInner.BridgeAdvancedSuper)
        m_BridgeModeler = New wBridgeModeler(Me.ObjInner.BridgeModeler)
        m_ExternalAnalysisResults = New wExternalAnalysisResults(Me.ObjInner.ExternalAnalysisResults)
        m_File = New SAP2000v20.wFile(Me.ObjInner.File)
        m_FrameObj = New SAP2000v20.wFrameObj(Me.ObjInner.FrameObj)
        m_LoadCases = New SAP2000v20.wLoadCases(Me.ObjInner.LoadCases)
        m_LoadPatterns = New SAP2000v20.wLoadPatterns(Me.ObjInner.LoadPatterns)
        m_PointObj = New SAP2000v20.wPointObj(Me.ObjInner.PointObj)
        m_Results = New wAnalysisResults(Me.ObjInner.Results)
        m_BridgeDesign = New wBridgeDesign(Me.ObjInner.BridgeDesign)
    End Sub

    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
        m_Analyze = New wAnalyze(channelName)
        m_BridgeAdvancedSuper = New wBridgeAdvancedSuper(channelName)
        m_BridgeModeler = New wBridgeModeler(channelName)
        m_ExternalAnalysisResults = New wExternalAnalysisResults(channelName)
        m_File = New SAP2000v20.wFile(channelName)
        m_FrameObj = New SAP2000v20.wFrameObj(channelName)
        m_LoadCases = New SAP2000v20.wLoadCases(channelName)
        m_LoadPatterns = New SAP2000v20.wLoadPatterns(channelName)
        m_PointObj = New SAP2000v20.wPointObj(channelName)
        m_Results = New wAnalysisResults(channelName)
        m_BridgeDesign = New wBridgeDesign(channelName)
    End Sub

    Private ReadOnly Property Analyze() As cAnalyze Implements cSapModel.Analyze
        Get
            Return m_Analyze
        End Get
    End Property

    Private ReadOnly Property BridgeAdvancedSuper() As cBridgeAdvancedSuper Implements cSapModel.BridgeAdvancedSuper
        Get
            Return m_BridgeAdvancedSuper
        End Get
    End Property

    Private ReadOnly Property BridgeModeler() As cBridgeModeler Implements cSapModel.BridgeModeler
        Get
            Return m_BridgeModeler
        End Get
    End Property

    Private ReadOnly Property ExternalAnalysisResults() As cExternalAnalysisResults Implements cSapModel.ExternalAnalysisResults
        Get
            Return m_ExternalAnalysisResults
        End Get
    End Property

    Private ReadOnly Property File() As SAP2000v20.cFile Implements cSapModel.File
        Get
            Return m_File
        End Get
    End Property

    Private ReadOnly Property FrameObj() As SAP2000v20.cFrameObj Implements cSapModel.FrameObj
        Get
            Return m_FrameObj
        End Get
    End Property

    Private ReadOnly Property LoadCases() As SAP2000v20.cLoadCases Implements cSapModel.LoadCases
        Get
            Return m_LoadCases
        End Get
    End Property

    Private ReadOnly Property LoadPatterns() As SAP2000v20.cLoadPatterns Implements cSapModel.LoadPatterns
        Get
            Return m_LoadPatterns
        End Get
    End Property

    Private ReadOnly Property PointObj() As SAP2000v20.cPointObj Implements cSapModel.PointObj
        Get
            Return m_PointObj
        End Get
    End Property

    Private ReadOnly Property Results() As cAnalysisResults Implements cSapModel.Results
        Get
            Return m_Results
        End Get
    End Property

    Private ReadOnly Property BridgeDesign() As cBridgeDesign Implements cSapModel.BridgeDesign
        Get
            Return m_BridgeDesign
        End Get
    End Property

    Private Function InitializeNewModel(Optional ByVal Units As eUnits = eUnits.kip_in_F) As Integer Implements cSapModel.InitializeNewModel
        Return ObjInner.InitializeNewModel(Units)
    End Function

    Private Function GetDatabaseUnits() As eUnits Implements cSapModel.GetDatabaseUnits
        Return ObjInner.GetDatabaseUnits()
    End Function

    Private Function GetPresentUnits() As eUnits Implements cSapModel.GetPresentUnits
        Return ObjInner.GetPresentUnits()
    End Function

    Private Function SetPresentUnits(ByVal Units As eUnits) As Integer Implements cSapModel.SetPresentUnits
        Return ObjInner.SetPresentUnits(Units)
    End Function

    Private Function GetModelFilename(Optional ByVal IncludePath As Boolean = True) As String Implements cSapModel.GetModelFilename
        Return ObjInner.GetModelFilename(IncludePath)
    End Function

End Class
