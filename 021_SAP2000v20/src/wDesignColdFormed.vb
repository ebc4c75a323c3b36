' Forwards each cold-formed design call to ObjInner and returns its result unchanged. It also
' keeps wrappers for the two code-specific sub-objects. Those sub-wrappers are built once in
' whichever constructor runs, after the base constructor, and the two code properties return the
' stored instances instead of creating new ones. The class adds no validation, and its members are
' Private, so they are reachable only through a cDesignColdFormed reference.
Imports System.Runtime.InteropServices

Friend Class wDesignColdFormed
	Inherits cWrapper(Of cDesignColdFormed)
	Implements cDesignColdFormed
		''' <summary>
		''' Assigned in both constructors and never changed afterwards in this class; the same
		''' instance is returned on every read of AISI_ASD96.
		''' </summary>
		Dim m_AISI_ASD96 As wDCdAISI_ASD96
		Dim m_AISI_LRFD96 As wDCdAISI_LRFD96
#Region "COLDFORMED Type-Safe (COM-safe) Interfaces and Properties"
        ''' <summary>
        ''' Returns the stored wrapper, not a fresh wrap of ObjInner.AISI_ASD96, so callers share
        ''' one instance.
        ''' </summary>
        Private ReadOnly Property AISI_ASD96() As cDCdAISI_ASD96 Implements cDesignColdFormed.AISI_ASD96
            Get
                Return m_AISI_ASD96
            End Get
        End Property
        Private ReadOnly Property AISI_LRFD96() As cDCdAISI_LRFD96 Implements cDesignColdFormed.AISI_LRFD96
            Get
                Return m_AISI_LRFD96
            End Get
        End Property
        Private Function DeleteResults() As Integer Implements cDesignColdFormed.DeleteResults
            Return ObjInner.DeleteResults()
        End Function
        Private Function GetCode(ByRef CodeName As String) As Integer Implements cDesignColdFormed.GetCode
            Return ObjInner.GetCode(CodeName)
        End Function
        Private Function GetComboAutoGenerate(ByRef AutoGenerate As Boolean) As Integer Implements cDesignColdFormed.GetComboAutoGenerate
            Return ObjInner.GetComboAutoGenerate(AutoGenerate)
        End Function
        ''' <summary>
        ''' The count and the name array are ByRef, so the caller receives whatever the inner
        ''' GetComboStrength assigns.
        ''' </summary>
        Private Function GetComboDeflection(ByRef NumberItems As Integer, ByRef MyName() As String) As Integer Implements cDesignColdFormed.GetComboDeflection
            Return ObjInner.GetComboDeflection(NumberItems, MyName)
        End Function
        Private Function GetComboStrength(ByRef NumberItems As Integer, ByRef MyName() As String) As Integer Implements cDesignColdFormed.GetComboStrength
            Return ObjInner.GetComboStrength(NumberItems, MyName)
        End Function
        Private Function GetDesignSection(ByVal Name As String, ByRef PropName As String) As Integer Implements cDesignColdFormed.GetDesignSection
            Return ObjInner.GetDesignSection(Name, PropName)
        End Function
        Private Function GetGroup(ByRef NumberItems As Integer, ByRef MyName() As String) As Integer Implements cDesignColdFormed.GetGroup
            Return ObjInner.GetGroup(NumberItems, MyName)
        End Function
        ''' <summary>
        ''' This forwarder passes back the inner Boolean directly; every other method here returns
        ''' an integer status.
        ''' </summary>
        Private Function GetResultsAvailable() As Boolean Implements cDesignColdFormed.GetResultsAvailable
            Return ObjInner.GetResultsAvailable()
        End Function
        ''' <summary>
        ''' The ByRef count and the seven result arrays flow through unchanged. When ItemType is
        ''' omitted, eItemType.Objects is forwarded, since the wrapper always supplies it.
        ''' </summary>
        Private Function GetSummaryResults(ByVal Name As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef Ratio() As Double, ByRef RatioType() As Integer, ByRef Location() As Double, ByRef ComboName() As String, ByRef ErrorSummary() As String, ByRef WarningSummary() As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDesignColdFormed.GetSummaryResults
            Return ObjInner.GetSummaryResults(Name, NumberItems, FrameName, Ratio, RatioType, Location, ComboName, ErrorSummary, WarningSummary, ItemType)
        End Function
        Private Function ResetOverwrites() As Integer Implements cDesignColdFormed.ResetOverwrites
            Return ObjInner.ResetOverwrites()
        End Function
        Private Function SetAutoSelectNull(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDesignColdFormed.SetAutoSelectNull
            Return ObjInner.SetAutoSelectNull(Name, ItemType)
        End Function
        Private Function SetCode(ByVal CodeName As String) As Integer Implements cDesignColdFormed.SetCode
            Return ObjInner.SetCode(CodeName)
        End Function
        Private Function SetComboAutoGenerate(ByVal AutoGenerate As Boolean) As Integer Implements cDesignColdFormed.SetComboAutoGenerate
            Return ObjInner.SetComboAutoGenerate(AutoGenerate)
        End Function
        Private Function SetComboDeflection(ByVal Name As String, ByVal Selected As Boolean) As Integer Implements cDesignColdFormed.SetComboDeflection
            Return ObjInner.SetComboDeflection(Name, Selected)
        End Function
        Private Function SetComboStrength(ByVal Name As String, ByVal Selected As Boolean) As Integer Implements cDesignColdFormed.SetComboStrength
            Return ObjInner.SetComboStrength(Name, Selected)
        End Function
        ''' <summary>
        ''' An omitted ItemType again becomes eItemType.Objects. The wrapper passes PropName and
        ''' LastAnalysis on without checking them.
        ''' </summary>
        Private Function SetDesignSection(ByVal Name As String, ByVal PropName As String, ByVal LastAnalysis As Boolean, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDesignColdFormed.SetDesignSection
            Return ObjInner.SetDesignSection(Name, PropName, LastAnalysis, ItemType)
        End Function
        Private Function SetGroup(ByVal Name As String, ByVal Selected As Boolean) As Integer Implements cDesignColdFormed.SetGroup
            Return ObjInner.SetGroup(Name, Selected)
        End Function
        ''' <summary>
        ''' This is a direct pass-through; any prerequisites such as a selected code or combos are
        ''' not checked at this layer.
        ''' </summary>
        Private Function StartDesign() As Integer Implements cDesignColdFormed.StartDesign
            Return ObjInner.StartDesign()
        End Function
        ''' <summary>
        ''' All four arguments are ByRef, so the count, N1, N2 and the name array come back as the
        ''' inner call sets them.
        ''' </summary>
        Private Function VerifyPassed(ByRef NumberItems As Integer, ByRef N1 As Integer, ByRef N2 As Integer, ByRef MyName() As String) As Integer Implements cDesignColdFormed.VerifyPassed
            Return ObjInner.VerifyPassed(NumberItems, N1, N2, MyName)
        End Function
        Private Function VerifySections(ByRef NumberItems As Integer, ByRef MyName() As String) As Integer Implements cDesignColdFormed.VerifySections
            Return ObjInner.VerifySections(NumberItems, MyName)
        End Function
#End Region
#Region "COLDFORMED Constructors"
		''' <summary>
		''' The base constructor runs first, and then AISI_ASD96 and AISI_LRFD96 are read from
		''' ObjInner and wrapped. CObj steers each child to its Object constructor rather than the
		''' String one.
		''' </summary>
		Public Sub New(ByVal objInner As Object)
			MyBase.New(objInner)
			m_AISI_ASD96 = New wDCdAISI_ASD96(CObj(Me.ObjInner.AISI_ASD96))
			m_AISI_LRFD96 = New wDCdAISI_LRFD96(CObj(Me.ObjInner.AISI_LRFD96))
		End Sub
		''' <summary>
		''' The channel form reads nothing from ObjInner. Both child wrappers receive the same
		''' channelName that was passed to the base.
		''' </summary>
		Public Sub New(ByVal channelName As String)
            MyBase.New(channelName)
            m_AISI_ASD96 = New wDCdAISI_ASD96(channelName)
            m_AISI_LRFD96 = New wDCdAISI_LRFD96(channelName)
		End Sub
#End Region
End Class
