' Wrappers for bridge design requests on members, substructure and superstructure, each
' implementing its interface by forwarding calls to an inner object and returning its Integer
' result as is. The demand calls (add, rename, count, delete, combo get/set, name list) are keyed
' by request name and, where present, demand name, and they go straight through. Properties for
' each design code return a child wrapper, built on first read from SafeProp on a lambda that
' selects the inner member, together with OAPIVersionNumberGUI. That child is cached in a private
' field for later reads. The wrappers add no checks, conversions or ordering rules beyond what the
' inner object enforces.
Imports BelvoTec.ConversionTable.BaseTypes

''' <summary>
''' Member design request wrapper: read-only demand access plus a cached AllCodes child.
''' </summary>
Friend Class wBridgeDesignRequestMember
    Inherits cWrapper(Of cBridgeDesignRequestMember)
    Implements cBridgeDesignRequestMember
    ''' <summary>
    ''' Holds the AllCodes wrapper once built. It stays Nothing until the property is first read.
    ''' </summary>
    Private m_AllCodes As wBDRM_AllCodes
    Private ReadOnly Property AllCodes As cBDRM_AllCodes Implements cBridgeDesignRequestMember.AllCodes
        Get
            ' Example: the first read finds Nothing, wraps the inner object's AllCodes, and stores
            ' it, so a second read returns the very same wBDRM_AllCodes object.
            If m_AllCodes Is Nothing Then
                m_AllCodes = New wBDRM_AllCodes(SafeProp(Function(t) t.AllCodes), OAPIVersionNumberGUI)
            End If
            Return m_AllCodes
        End Get
    End Property
    ''' <summary>
    ''' Returns whatever the inner CountDemand returns for RequestName. No separate status code
    ''' comes back, because the count itself is the result.
    ''' </summary>
    Private Function CountDemand(RequestName As String) As Integer Implements cBridgeDesignRequestMember.CountDemand
        Return ObjInner.CountDemand(RequestName)
    End Function
    ''' <summary>
    ''' DemandCombo is ByRef, so the caller's string is overwritten with the value the inner call
    ''' writes. The returned Integer is the inner status.
    ''' </summary>
    Private Function GetDemandCombo(RequestName As String, DemandName As String, ByRef DemandCombo As String) As Integer Implements cBridgeDesignRequestMember.GetDemandCombo
        Return ObjInner.GetDemandCombo(RequestName, DemandName, DemandCombo)
    End Function
    ''' <summary>
    ''' Both NumberDemandNames and the DemandName array are passed ByRef, so the inner call may
    ''' resize or replace the caller's array. The wrapper does not check that the count matches the
    ''' array length.
    ''' </summary>
    Private Function GetDemandNameList(RequestName As String, ByRef NumberDemandNames As Integer, ByRef DemandName() As String) As Integer Implements cBridgeDesignRequestMember.GetDemandNameList
        Return ObjInner.GetDemandNameList(RequestName, NumberDemandNames, DemandName)
    End Function
    ''' <summary>
    ''' Fills two parallel ByRef arrays, item types and item names, plus their count, for the
    ''' members selected in RequestName. The arrays are handed over exactly as the inner object sets
    ''' them.
    ''' </summary>
    Private Function GetSelectedMembers(RequestName As String, ByRef NumberItems As Integer, ByRef ItemType() As eItemType, ByRef ItemName() As String) As Integer Implements cBridgeDesignRequestMember.GetSelectedMembers
        Return ObjInner.GetSelectedMembers(RequestName, NumberItems, ItemType, ItemName)
    End Function
    ''' <summary>
    ''' Stores nothing itself and just passes the inner object and version to cWrapper.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class

''' <summary>
''' Substructure design request wrapper: full demand editing plus cached children for three design
''' codes.
''' </summary>
Friend Class wBridgeDesignRequestSubstr
    Inherits cWrapper(Of cBridgeDesignRequestSubstr)
    Implements cBridgeDesignRequestSubstr
    ''' <summary>
    ''' One cache field per code child. Each one is independent and is filled only when its own
    ''' property is first read.
    ''' </summary>
    Private m_AASHTO_LRFD As wBDRSub_AASHTO_LRFD
    Private m_IRC_112 As wBDRSub_IRC_112
    Private m_Eurocode2 As wBDRSub_Eurocode2
    Private ReadOnly Property AASHTO_LRFD As cBDRSub_AASHTO_LRFD Implements cBridgeDesignRequestSubstr.AASHTO_LRFD
        Get
            ' Reading AASHTO_LRFD does not build IRC_112 or Eurocode2. Each child is created only
            ' when its own property is first read.
            If m_AASHTO_LRFD Is Nothing Then
                m_AASHTO_LRFD = New wBDRSub_AASHTO_LRFD(SafeProp(Function(t) t.AASHTO_LRFD), OAPIVersionNumberGUI)
            End If
            Return m_AASHTO_LRFD
        End Get
    End Property
    Private ReadOnly Property IRC_112 As cBDRSub_IRC_112 Implements cBridgeDesignRequestSubstr.IRC_112
        Get
            If m_IRC_112 Is Nothing Then
                m_IRC_112 = New wBDRSub_IRC_112(SafeProp(Function(t) t.IRC_112), OAPIVersionNumberGUI)
            End If
            Return m_IRC_112
        End Get
    End Property
    Private ReadOnly Property Eurocode2 As cBDRSub_Eurocode2 Implements cBridgeDesignRequestSubstr.Eurocode2
        Get
            If m_Eurocode2 Is Nothing Then
                m_Eurocode2 = New wBDRSub_Eurocode2(SafeProp(Function(t) t.Eurocode2), OAPIVersionNumberGUI)
            End If
            Return m_Eurocode2
        End Get
    End Property
    ''' <summary>
    ''' AddDemand, ChangeDemandName and DeleteDemand change demands on the inner object. The wrapper
    ''' keeps no list of demand names, so nothing here needs updating after them.
    ''' </summary>
    Private Function AddDemand(RequestName As String, DemandName As String) As Integer Implements cBridgeDesignRequestSubstr.AddDemand
        Return ObjInner.AddDemand(RequestName, DemandName)
    End Function
    Private Function ChangeDemandName(RequestName As String, DemandName As String, NewDemandName As String) As Integer Implements cBridgeDesignRequestSubstr.ChangeDemandName
        Return ObjInner.ChangeDemandName(RequestName, DemandName, NewDemandName)
    End Function
    ''' <summary>
    ''' Gives the inner object's demand count for RequestName, which reflects any earlier AddDemand
    ''' or DeleteDemand calls made through this wrapper.
    ''' </summary>
    Private Function CountDemand(RequestName As String) As Integer Implements cBridgeDesignRequestSubstr.CountDemand
        Return ObjInner.CountDemand(RequestName)
    End Function
    Private Function DeleteDemand(RequestName As String, DemandName As String) As Integer Implements cBridgeDesignRequestSubstr.DeleteDemand
        Return ObjInner.DeleteDemand(RequestName, DemandName)
    End Function
    Private Function GetDemandCombo(RequestName As String, DemandName As String, ByRef DemandCombo As String) As Integer Implements cBridgeDesignRequestSubstr.GetDemandCombo
        Return ObjInner.GetDemandCombo(RequestName, DemandName, DemandCombo)
    End Function
    Private Function GetDemandNameList(RequestName As String, ByRef NumberDemandNames As Integer, ByRef DemandName() As String) As Integer Implements cBridgeDesignRequestSubstr.GetDemandNameList
        Return ObjInner.GetDemandNameList(RequestName, NumberDemandNames, DemandName)
    End Function
    ''' <summary>
    ''' Sets the combo for one demand. It is the write side of GetDemandCombo, and both address the
    ''' demand by the same request and demand names.
    ''' </summary>
    Private Function SetDemandCombo(RequestName As String, DemandName As String, DemandCombo As String) As Integer Implements cBridgeDesignRequestSubstr.SetDemandCombo
        Return ObjInner.SetDemandCombo(RequestName, DemandName, DemandCombo)
    End Function
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class

''' <summary>
''' Superstructure design request wrapper: demand editing, staged-case and station-range queries,
''' and cached children for ten design codes.
''' </summary>
Friend Class wBridgeDesignRequestSuper
    Inherits cWrapper(Of cBridgeDesignRequestSuper)
    Implements cBridgeDesignRequestSuper
    ''' <summary>
    ''' Ten cache fields, one per design-code child. Each is Nothing until its property is first
    ''' read and then holds that wrapper for this object's lifetime.
    ''' </summary>
    Private m_AASHTO_LRFD_2007 As wBDRS_AASHTO_LRFD_2007
    Private m_AASHTO_STD_2002 As wBDRS_AASHTO_STD_2002
    Private m_CANCSAS606 As wBDRS_CAN_CSA_S6_06
    Private m_EUROCODE As wBDRS_EUROCODE
    Private m_IRC2011 As wBDRS_IRC2011
    Private m_JTG_D62_2004 As wBDRS_JTG_D62_2004
    Private m_RussianSNiP As wBDRS_RussianSNiP
    Private m_BS5400 As wBDRS_BS5400
    Private m_NZTA_BM As wBDRS_NZTA_BM
    Private m_AS5100 As wBDRS_AS5100
    Private ReadOnly Property AASHTO_LRFD_2007 As cBDRS_AASHTO_LRFD_2007 Implements cBridgeDesignRequestSuper.AASHTO_LRFD_2007
        Get
            ' Same lazy pattern as the other code properties: the first read wraps
            ' t.AASHTO_LRFD_2007 through SafeProp and later reads return the cached wrapper.
            If m_AASHTO_LRFD_2007 Is Nothing Then
                m_AASHTO_LRFD_2007 = New wBDRS_AASHTO_LRFD_2007(SafeProp(Function(t) t.AASHTO_LRFD_2007), OAPIVersionNumberGUI)
            End If
            Return m_AASHTO_LRFD_2007
        End Get
    End Property
    Private ReadOnly Property AASHTO_STD_2002 As cBDRS_AASHTO_STD_2002 Implements cBridgeDesignRequestSuper.AASHTO_STD_2002
        Get
            If m_AASHTO_STD_2002 Is Nothing Then
                m_AASHTO_STD_2002 = New wBDRS_AASHTO_STD_2002(SafeProp(Function(t) t.AASHTO_STD_2002), OAPIVersionNumberGUI)
            End If
            Return m_AASHTO_STD_2002
        End Get
    End Property
    ''' <summary>
    ''' Adds a demand named DemandName under RequestName on the inner object and returns its status
    ''' code untouched.
    ''' </summary>
    Private Function AddDemand(RequestName As String, DemandName As String) As Integer Implements cBridgeDesignRequestSuper.AddDemand
        Return ObjInner.AddDemand(RequestName, DemandName)
    End Function
    Private ReadOnly Property CANCSAS606 As cBDRS_CAN_CSA_S6_06 Implements cBridgeDesignRequestSuper.CANCSAS606
        Get
            If m_CANCSAS606 Is Nothing Then
                m_CANCSAS606 = New wBDRS_CAN_CSA_S6_06(SafeProp(Function(t) t.CANCSAS606), OAPIVersionNumberGUI)
            End If
            Return m_CANCSAS606
        End Get
    End Property
    Private Function ChangeDemandName(RequestName As String, DemandName As String, NewDemandName As String) As Integer Implements cBridgeDesignRequestSuper.ChangeDemandName
        Return ObjInner.ChangeDemandName(RequestName, DemandName, NewDemandName)
    End Function
    Private Function CountDemand(RequestName As String) As Integer Implements cBridgeDesignRequestSuper.CountDemand
        Return ObjInner.CountDemand(RequestName)
    End Function
    Private Function DeleteDemand(RequestName As String, DemandName As String) As Integer Implements cBridgeDesignRequestSuper.DeleteDemand
        Return ObjInner.DeleteDemand(RequestName, DemandName)
    End Function
    Private ReadOnly Property EUROCODE As cBDRS_EUROCODE Implements cBridgeDesignRequestSuper.EUROCODE
        Get
            If m_EUROCODE Is Nothing Then
                m_EUROCODE = New wBDRS_EUROCODE(SafeProp(Function(t) t.EUROCODE), OAPIVersionNumberGUI)
            End If
            Return m_EUROCODE
        End Get
    End Property
    Private Function GetDemandCombo(RequestName As String, DemandName As String, ByRef DemandCombo As String) As Integer Implements cBridgeDesignRequestSuper.GetDemandCombo
        Return ObjInner.GetDemandCombo(RequestName, DemandName, DemandCombo)
    End Function
    Private Function GetDemandNameList(RequestName As String, ByRef NumberDemandNames As Integer, ByRef DemandName() As String) As Integer Implements cBridgeDesignRequestSuper.GetDemandNameList
        Return ObjInner.GetDemandNameList(RequestName, NumberDemandNames, DemandName)
    End Function
    ''' <summary>
    ''' Returns, through ByRef Count and OutputLabel, the staged output labels for one demand of a
    ''' request. The labels can then be fed one at a time into GetStagedCaseStep.
    ''' </summary>
    Private Function GetStagedCaseOutput(RequestName As String, DemandName As String, ByRef Count As Integer, ByRef OutputLabel() As String) As Integer Implements cBridgeDesignRequestSuper.GetStagedCaseOutput
        Return ObjInner.GetStagedCaseOutput(RequestName, DemandName, Count, OutputLabel)
    End Function
    ''' <summary>
    ''' Unlike the other calls, this is keyed by load case and output label rather than by request
    ''' name. IStep and JStep are ByRef Doubles written by the inner call.
    ''' </summary>
    Private Function GetStagedCaseStep(LoadCase As String, OutputLabel As String, ByRef IStep As Double, ByRef JStep As Double) As Integer Implements cBridgeDesignRequestSuper.GetStagedCaseStep
        Return ObjInner.GetStagedCaseStep(LoadCase, OutputLabel, IStep, JStep)
    End Function
    ''' <summary>
    ''' Returns station ranges as four parallel ByRef arrays sized by NumberStationRanges.
    ''' UseStationStart and UseStationEnd sit beside StationStart and StationEnd for each range.
    ''' </summary>
    Private Function GetStationRanges(RequestName As String, ByRef NumberStationRanges As Integer, ByRef UseStationStart() As Boolean, ByRef UseStationEnd() As Boolean, ByRef StationStart() As Double, ByRef StationEnd() As Double) As Integer Implements cBridgeDesignRequestSuper.GetStationRanges
        Return ObjInner.GetStationRanges(RequestName, NumberStationRanges, UseStationStart, UseStationEnd, StationStart, StationEnd)
    End Function
    ''' <summary>
    ''' CutIndex picks one superstructure cut within RequestName. The ByRef Requested flag receives
    ''' the inner object's answer for that cut.
    ''' </summary>
    Private Function GetSuperCutRequested(RequestName As String, CutIndex As Integer, ByRef Requested As Boolean) As Integer Implements cBridgeDesignRequestSuper.GetSuperCutRequested
        Return ObjInner.GetSuperCutRequested(RequestName, CutIndex, Requested)
    End Function
    Private ReadOnly Property IRC2011 As cBDRS_IRC2011 Implements cBridgeDesignRequestSuper.IRC2011
        Get
            If m_IRC2011 Is Nothing Then
                m_IRC2011 = New wBDRS_IRC2011(SafeProp(Function(t) t.IRC2011), OAPIVersionNumberGUI)
            End If
            Return m_IRC2011
        End Get
    End Property
    Private ReadOnly Property JTG_D62_2004 As cBDRS_JTG_D62_2004 Implements cBridgeDesignRequestSuper.JTG_D62_2004
        Get
            If m_JTG_D62_2004 Is Nothing Then
                m_JTG_D62_2004 = New wBDRS_JTG_D62_2004(SafeProp(Function(t) t.JTG_D62_2004), OAPIVersionNumberGUI)
            End If
            Return m_JTG_D62_2004
        End Get
    End Property
    Private Function SetDemandCombo(RequestName As String, DemandName As String, DemandCombo As String) As Integer Implements cBridgeDesignRequestSuper.SetDemandCombo
        Return ObjInner.SetDemandCombo(RequestName, DemandName, DemandCombo)
    End Function
    ''' <summary>
    ''' The write side of GetStationRanges, with an extra LocationType array. NumberStationRanges is
    ''' ByVal, but every array is ByRef, so the inner call can rebind the caller's arrays.
    ''' </summary>
    Private Function SetStationRanges(RequestName As String, NumberStationRanges As Integer, ByRef LocationType() As Integer, ByRef UseStationStart() As Boolean, ByRef UseStationEnd() As Boolean, ByRef StationStart() As Double, ByRef StationEnd() As Double) As Integer Implements cBridgeDesignRequestSuper.SetStationRanges
        Return ObjInner.SetStationRanges(RequestName, NumberStationRanges, LocationType, UseStationStart, UseStationEnd, StationStart, StationEnd)
    End Function
    Private ReadOnly Property RussianSNiP As cBDRS_RussianSNiP Implements cBridgeDesignRequestSuper.RussianSNiP
        Get
            If m_RussianSNiP Is Nothing Then
                m_RussianSNiP = New wBDRS_RussianSNiP(SafeProp(Function(t) t.RussianSNiP), OAPIVersionNumberGUI)
            End If
            Return m_RussianSNiP
        End Get
    End Property
    Private ReadOnly Property BS5400 As cBDRS_BS5400 Implements cBridgeDesignRequestSuper.BS5400
        Get
            If m_BS5400 Is Nothing Then
                m_BS5400 = New wBDRS_BS5400(SafeProp(Function(t) t.BS5400), OAPIVersionNumberGUI)
            End If
            Return m_BS5400
        End Get
    End Property
    Private ReadOnly Property NZTA_BM As cBDRS_NZTA_BM Implements cBridgeDesignRequestSuper.NZTA_BM
        Get
            If m_NZTA_BM Is Nothing Then
                m_NZTA_BM = New wBDRS_NZTA_BM(SafeProp(Function(t) t.NZTA_BM), OAPIVersionNumberGUI)
            End If
            Return m_NZTA_BM
        End Get
    End Property
    Private ReadOnly Property AS5100 As cBDRS_AS5100 Implements cBridgeDesignRequestSuper.AS5100
        Get
            If m_AS5100 Is Nothing Then
                m_AS5100 = New wBDRS_AS5100(SafeProp(Function(t) t.AS5100), OAPIVersionNumberGUI)
            End If
            Return m_AS5100
        End Get
    End Property
    ''' <summary>
    ''' Builds none of the ten code children. Each is created only when its property is first read.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
