' Presents the concrete design interface cDesignConcrete over an object held by the cWrapper base.
' Run-level calls, such as choosing the code, picking combinations, starting design, verifying and
' reading summary results, go unchanged to ObjInner, and their Integer or Boolean result is
' returned as is. Per-code settings are reached through child wrappers, one per design code, which
' the constructors build and store in private fields and the read-only properties hand back.
' Parent and children act on the same target, because each child is built either from the matching
' member of the same inner object or from the same channel name.
Option Strict Off
Option Explicit On

Friend Class wDesignConcrete
	Inherits cWrapper(Of cDesignConcrete)
	Implements cDesignConcrete
	
	
	''' <summary>
	''' Child wrappers for the per-code interfaces. Each field is assigned in both constructors and
	''' never reassigned, so a property always returns the same instance for this wrapper's
	''' lifetime.
	''' </summary>
	Private m_ACI318_08_IBC2009 As wDCoACI318_08_IBC2009
	Private m_Eurocode_2_2004 As wDCoEurocode_2_2004
	Private m_SP63_13330_2012 As wDCoSP63133302011
	Private m_CSA_A23_3_04 As wDCoCSA_A23_3_04
	Private m_ACI318_11 As wDCoACI318_11
	Private m_Chinese_2010 As wDCoChinese_2010
	Private m_Singapore_CP_65_99 As wDCoSingapore_CP_65_99
	Private m_KCI_1999 As wDCoKCI_1999
	Private m_Indian_IS_456_2000 As wDCoIndian_IS_456_2000
	Private m_BS8110_97 As wDCoBS8110_97
	Private m_AS_3600_09 As wDCoAS_3600_09
	Private m_Chinese_2002 As wDCoChinese_2002
	Private m_TS_500_2000 As wDCoTS_500_2000
	Private m_Mexican_RCDF_2004 As wDCoMexican_RCDF_2004
	Private m_NZS_3101_2006 As wDCoNZS_3101_2006
	Private m_Hong_Kong_CP_2013 As wDCoHong_Kong_CP_2013
	Private m_Italian_NTC_2008 As wDCoItalianNTC2008C

	
	''' <summary>
	''' Returns the stored child instead of making a new one, so two reads give the same object; the
	''' concrete wrapper type widens to the interface type on return.
	''' </summary>
	Private ReadOnly Property cDesignConcrete_ACI318_08_IBC2009() As cDCoACI318_08_IBC2009 Implements cDesignConcrete.ACI318_08_IBC2009
		Get
			cDesignConcrete_ACI318_08_IBC2009 = m_ACI318_08_IBC2009
		End Get
	End Property
	
	Private ReadOnly Property cDesignConcrete_Eurocode_2_2004() As cDCoEurocode_2_2004 Implements cDesignConcrete.Eurocode_2_2004
		Get
			cDesignConcrete_Eurocode_2_2004 = m_Eurocode_2_2004
		End Get
	End Property
	
	''' <summary>
	''' Like the other code properties, this only reads the field; nothing is created or fetched
	''' from ObjInner at call time.
	''' </summary>
	Private ReadOnly Property cDesignConcrete_SP63_13330_2012() As cDCoSP63133302011 Implements cDesignConcrete.SP63_13330_2012
		Get
			cDesignConcrete_SP63_13330_2012 = m_SP63_13330_2012
		End Get
	End Property
	
	''' <summary>
	''' CodeName is ByRef so the inner call can fill in the current code name; the Integer returned
	''' is the inner status and is not examined here.
	''' </summary>
	Private Function cDesignConcrete_GetCode(ByRef CodeName As String) As Integer Implements cDesignConcrete.GetCode
		cDesignConcrete_GetCode = ObjInner.GetCode(CodeName)
	End Function
	
	''' <summary>
	''' Name selects the item; PropName is ByRef and receives the inner call's answer.
	''' </summary>
	Private Function cDesignConcrete_GetDesignSection(ByVal Name As String, ByRef PropName As String) As Integer Implements cDesignConcrete.GetDesignSection
		cDesignConcrete_GetDesignSection = ObjInner.GetDesignSection(Name, PropName)
	End Function
	
	''' <summary>
	''' Unlike most members, this returns the inner Boolean directly rather than an Integer status.
	''' </summary>
	Private Function cDesignConcrete_GetResultsAvailable() As Boolean Implements cDesignConcrete.GetResultsAvailable
		cDesignConcrete_GetResultsAvailable = ObjInner.GetResultsAvailable
	End Function
	
	''' <summary>
	''' NumberItems and every result array are ByRef and passed in the same positional order, so
	''' this list must stay aligned with the inner signature; adding or moving one array would shift
	''' every later argument. ItemType defaults to eItemType.Objects when omitted.
	''' </summary>
	Private Function cDesignConcrete_GetSummaryResultsBeam(ByVal Name As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef Location() As Double, ByRef TopCombo() As String, ByRef TopArea() As Double, ByRef BotCombo() As String, ByRef BotArea() As Double, ByRef VMajorCombo() As String, ByRef VMajorArea() As Double, ByRef TLCombo() As String, ByRef TLArea() As Double, ByRef TTCombo() As String, ByRef TTArea() As Double, ByRef ErrorSummary() As String, ByRef WarningSummary() As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDesignConcrete.GetSummaryResultsBeam
		cDesignConcrete_GetSummaryResultsBeam = ObjInner.GetSummaryResultsBeam(Name, NumberItems, FrameName, Location, TopCombo, TopArea, BotCombo, BotArea, VMajorCombo, VMajorArea, TLCombo, TLArea, TTCombo, TTArea, ErrorSummary, WarningSummary, ItemType)
	End Function
	
	''' <summary>
	''' Same pattern as the beam call with the column set of arrays: only Name and ItemType go
	''' inward, and everything else is ByRef for results.
	''' </summary>
	Private Function cDesignConcrete_GetSummaryResultsColumn(ByVal Name As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef MyOption() As Integer, ByRef Location() As Double, ByRef PMMCombo() As String, ByRef PMMArea() As Double, ByRef PMMRatio() As Double, ByRef VMajorCombo() As String, ByRef AVMajor() As Double, ByRef VMinorCombo() As String, ByRef AVMinor() As Double, ByRef ErrorSummary() As String, ByRef WarningSummary() As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDesignConcrete.GetSummaryResultsColumn
		cDesignConcrete_GetSummaryResultsColumn = ObjInner.GetSummaryResultsColumn(Name, NumberItems, FrameName, MyOption, Location, PMMCombo, PMMArea, PMMRatio, VMajorCombo, AVMajor, VMinorCombo, AVMinor, ErrorSummary, WarningSummary, ItemType)
	End Function
	
	''' <summary>
	''' Joint results follow the same forwarding pattern; ErrorSummary and WarningSummary come back
	''' alongside the ratio arrays.
	''' </summary>
	Private Function cDesignConcrete_GetSummaryResultsJoint(ByVal Name As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef LCJSRatioMajor() As String, ByRef JSRatioMajor() As Double, ByRef LCJSRatioMinor() As String, ByRef JSRatioMinor() As Double, ByRef LCBCCRatioMajor() As String, ByRef BCCRatioMajor() As Double, ByRef LCBCCRatioMinor() As String, ByRef BCCRatioMinor() As Double, ByRef ErrorSummary() As String, ByRef WarningSummary() As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDesignConcrete.GetSummaryResultsJoint
		cDesignConcrete_GetSummaryResultsJoint = ObjInner.GetSummaryResultsJoint(Name, NumberItems, FrameName, LCJSRatioMajor, JSRatioMajor, LCJSRatioMinor, JSRatioMinor, LCBCCRatioMajor, BCCRatioMajor, LCBCCRatioMinor, BCCRatioMinor, ErrorSummary, WarningSummary, ItemType)
	End Function
	
	''' <summary>
	''' The new code name is passed on as given; any validation or error status comes from the inner
	''' call.
	''' </summary>
	Private Function cDesignConcrete_SetCode(ByVal CodeName As String) As Integer Implements cDesignConcrete.SetCode
		cDesignConcrete_SetCode = ObjInner.SetCode(CodeName)
	End Function
	
	''' <summary>
	''' PropName and LastAnalysis go inward unchanged; omitting ItemType sends eItemType.Objects.
	''' </summary>
	Private Function cDesignConcrete_SetDesignSection(ByVal Name As String, ByVal PropName As String, ByVal LastAnalysis As Boolean, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDesignConcrete.SetDesignSection
		cDesignConcrete_SetDesignSection = ObjInner.SetDesignSection(Name, PropName, LastAnalysis, ItemType)
	End Function
	
	''' <summary>
	''' Takes no arguments and checks nothing first, so any required order of earlier calls is left
	''' to the inner object.
	''' </summary>
	Private Function cDesignConcrete_StartDesign() As Integer Implements cDesignConcrete.StartDesign
		cDesignConcrete_StartDesign = ObjInner.StartDesign
	End Function
	
	''' <summary>
	''' Returns the child built from the inner CSA_A23_3_04 member or from the channel name.
	''' </summary>
	Private ReadOnly Property cDesignConcrete_CSA_A23_3_04() As cDCoCSA_A23_3_04 Implements cDesignConcrete.CSA_A23_3_04
		Get
			cDesignConcrete_CSA_A23_3_04 = m_CSA_A23_3_04
		End Get
	End Property
	
	''' <summary>
	''' Read-only: callers reach the ACI318_11 settings through the stored child and cannot replace
	''' it.
	''' </summary>
	Private ReadOnly Property cDesignConcrete_ACI318_11() As cDCoACI318_11 Implements cDesignConcrete.ACI318_11
		Get
			cDesignConcrete_ACI318_11 = m_ACI318_11
		End Get
	End Property
	
	''' <summary>
	''' Forwarded with no arguments; the status comes back unchanged.
	''' </summary>
	Private Function cDesignConcrete_DeleteResults() As Integer Implements cDesignConcrete.DeleteResults
		cDesignConcrete_DeleteResults = ObjInner.DeleteResults
	End Function
	
	''' <summary>
	''' AutoGenerate is ByRef so the inner flag is written back to the caller.
	''' </summary>
	Private Function cDesignConcrete_GetComboAutoGenerate(ByRef AutoGenerate As Boolean) As Integer Implements cDesignConcrete.GetComboAutoGenerate
		cDesignConcrete_GetComboAutoGenerate = ObjInner.GetComboAutoGenerate(AutoGenerate)
	End Function
	
	''' <summary>
	''' NumberItems and MyName are ByRef; the inner call supplies both the count and the names.
	''' </summary>
	Private Function cDesignConcrete_GetComboStrength(ByRef NumberItems As Integer, ByRef MyName() As String) As Integer Implements cDesignConcrete.GetComboStrength
		cDesignConcrete_GetComboStrength = ObjInner.GetComboStrength(NumberItems, MyName)
	End Function
	
	''' <summary>
	''' Resets are done entirely by the inner object; this wrapper keeps no overwrite values to
	''' clear.
	''' </summary>
	Private Function cDesignConcrete_ResetOverwrites() As Integer Implements cDesignConcrete.ResetOverwrites
		cDesignConcrete_ResetOverwrites = ObjInner.ResetOverwrites
	End Function
	
	''' <summary>
	''' The flag is passed through by value; the Integer result is the inner status.
	''' </summary>
	Private Function cDesignConcrete_SetComboAutoGenerate(ByVal AutoGenerate As Boolean) As Integer Implements cDesignConcrete.SetComboAutoGenerate
		cDesignConcrete_SetComboAutoGenerate = ObjInner.SetComboAutoGenerate(AutoGenerate)
	End Function
	
	''' <summary>
	''' Name picks the combination and Selected is forwarded as is.
	''' </summary>
	Private Function cDesignConcrete_SetComboStrength(ByVal Name As String, ByVal Selected As Boolean) As Integer Implements cDesignConcrete.SetComboStrength
		cDesignConcrete_SetComboStrength = ObjInner.SetComboStrength(Name, Selected)
	End Function
	
	''' <summary>
	''' Every argument is ByRef and forwarded in order, so all outputs come from the inner call.
	''' </summary>
	Private Function cDesignConcrete_VerifyPassed(ByRef NumberItems As Integer, ByRef N1 As Integer, ByRef N2 As Integer, ByRef MyName() As String) As Integer Implements cDesignConcrete.VerifyPassed
		cDesignConcrete_VerifyPassed = ObjInner.VerifyPassed(NumberItems, N1, N2, MyName)
	End Function
	
	''' <summary>
	''' NumberItems and MyName return through ByRef from the inner call.
	''' </summary>
	Private Function cDesignConcrete_VerifySections(ByRef NumberItems As Integer, ByRef MyName() As String) As Integer Implements cDesignConcrete.VerifySections
		cDesignConcrete_VerifySections = ObjInner.VerifySections(NumberItems, MyName)
	End Function
	
	''' <summary>
	''' Each remaining code property works the same way: it returns the field filled in by the
	''' constructor.
	''' </summary>
	Private ReadOnly Property cDesignConcrete_Chinese_2010() As cDCoChinese_2010 Implements cDesignConcrete.Chinese_2010
		Get
			cDesignConcrete_Chinese_2010 = m_Chinese_2010
		End Get
	End Property
	
	Private ReadOnly Property cDesignConcrete_Singapore_CP_65_99() As cDCoSingapore_CP_65_99 Implements cDesignConcrete.Singapore_CP_65_99
		Get
			cDesignConcrete_Singapore_CP_65_99 = m_Singapore_CP_65_99
		End Get
	End Property
	
	Private ReadOnly Property cDesignConcrete_KCI_1999() As cDCoKCI_1999 Implements cDesignConcrete.KCI_1999
		Get
			cDesignConcrete_KCI_1999 = m_KCI_1999
		End Get
	End Property
	
	Private ReadOnly Property cDesignConcrete_Indian_IS_456_2000() As cDCoIndian_IS_456_2000 Implements cDesignConcrete.Indian_IS_456_2000
		Get
			cDesignConcrete_Indian_IS_456_2000 = m_Indian_IS_456_2000
		End Get
	End Property
	
	Private ReadOnly Property cDesignConcrete_BS8110_97() As cDCoBS8110_97 Implements cDesignConcrete.BS8110_97
		Get
			cDesignConcrete_BS8110_97 = m_BS8110_97
		End Get
	End Property
	
	Private ReadOnly Property cDesignConcrete_AS_3600_09() As cDCoAS_3600_09 Implements cDesignConcrete.AS_3600_09
		Get
			cDesignConcrete_AS_3600_09 = m_AS_3600_09
		End Get
	End Property
	
	Private ReadOnly Property cDesignConcrete_Chinese_2002() As cDCoChinese_2002 Implements cDesignConcrete.Chinese_2002
		Get
			cDesignConcrete_Chinese_2002 = m_Chinese_2002
		End Get
	End Property
	
	Private ReadOnly Property cDesignConcrete_TS_500_2000() As cDCoTS_500_2000 Implements cDesignConcrete.TS_500_2000
		Get
			cDesignConcrete_TS_500_2000 = m_TS_500_2000
		End Get
	End Property
	
	Private ReadOnly Property cDesignConcrete_Mexican_RCDF_2004() As cDCoMexican_RCDF_2004 Implements cDesignConcrete.Mexican_RCDF_2004
		Get
			cDesignConcrete_Mexican_RCDF_2004 = m_Mexican_RCDF_2004
		End Get
	End Property
	
	Private ReadOnly Property cDesignConcrete_NZS_3101_2006() As cDCoNZS_3101_2006 Implements cDesignConcrete.NZS_3101_2006
		Get
			cDesignConcrete_NZS_3101_2006 = m_NZS_3101_2006
		End Get
	End Property
	
	Private ReadOnly Property cDesignConcrete_Hong_Kong_CP_2013() As cDCoHong_Kong_CP_2013 Implements cDesignConcrete.Hong_Kong_CP_2013
		Get
			cDesignConcrete_Hong_Kong_CP_2013 = m_Hong_Kong_CP_2013
		End Get
	End Property
	
	''' <summary>
	''' The field and return types carry the ItalianNTC2008C names; the value is the child built
	''' from the inner Italian_NTC_2008 member or the channel name.
	''' </summary>
	Private ReadOnly Property cDesignConcrete_Italian_NTC_2008() As cDCoItalianNTC2008C Implements cDesignConcrete.Italian_NTC_2008
		Get
			cDesignConcrete_Italian_NTC_2008 = m_Italian_NTC_2008
		End Get
	End Property
	
	''' <summary>
	''' Used when a live inner object is given: cWrapper stores it first, then each child is built
	''' from the matching member of Me.ObjInner, so children and parent act on one object tree.
	''' </summary>
	Public Sub New(ByVal objInner As Object)
		MyBase.New(objInner)
		m_ACI318_08_IBC2009 = New wDCoACI318_08_IBC2009(Me.ObjInner.ACI318_08_IBC2009)
		m_Eurocode_2_2004 = New wDCoEurocode_2_2004(Me.ObjInner.Eurocode_2_2004)
		m_SP63_13330_2012 = New wDCoSP63133302011(Me.ObjInner.SP63_13330_2012)
		m_CSA_A23_3_04 = New wDCoCSA_A23_3_04(Me.ObjInner.CSA_A23_3_04)
		m_ACI318_11 = New wDCoACI318_11(Me.ObjInner.ACI318_11)
		m_Chinese_2010 = New wDCoChinese_2010(Me.ObjInner.Chinese_2010)
		m_Singapore_CP_65_99 = New wDCoSingapore_CP_65_99(Me.ObjInner.Singapore_CP_65_99)
		m_KCI_1999 = New wDCoKCI_1999(Me.ObjInner.KCI_1999)
		m_Indian_IS_456_2000 = New wDCoIndian_IS_456_2000(Me.ObjInner.Indian_IS_456_2000)
		m_BS8110_97 = New wDCoBS8110_97(Me.ObjInner.BS8110_97)
		m_AS_3600_09 = New wDCoAS_3600_09(Me.ObjInner.AS_3600_09)
		m_Chinese_2002 = New wDCoChinese_2002(Me.ObjInner.Chinese_2002)
		m_Hong_Kong_CP_2013 = New wDCoHong_Kong_CP_2013(Me.ObjInner.Hong_Kong_CP_2013)
		m_Italian_NTC_2008 = New wDCoItalianNTC2008C(Me.ObjInner.Italian_NTC_2008)
		m_Mexican_RCDF_2004 = New wDCoMexican_RCDF_2004(Me.ObjInner.Mexican_RCDF_2004)
		m_NZS_3101_2006 = New wDCoNZS_3101_2006(Me.ObjInner.NZS_3101_2006)
		m_TS_500_2000 = New wDCoTS_500_2000(Me.ObjInner.TS_500_2000)
	End Sub
	
	''' <summary>
	''' Used when a channel name is given: the base and every child receive the same channelName, so
	''' they all address one target by name rather than by object.
	''' </summary>
	Public Sub New(ByVal channelName As String)
		MyBase.New(channelName)
		m_ACI318_08_IBC2009 = New wDCoACI318_08_IBC2009(channelName)
		m_Eurocode_2_2004 = New wDCoEurocode_2_2004(channelName)
		m_SP63_13330_2012 = New wDCoSP63133302011(channelName)
		m_CSA_A23_3_04 = New wDCoCSA_A23_3_04(channelName)
		m_ACI318_11 = New wDCoACI318_11(channelName)
		m_Chinese_2010 = New wDCoChinese_2010(channelName)
		m_Singapore_CP_65_99 = New wDCoSingapore_CP_65_99(channelName)
		m_KCI_1999 = New wDCoKCI_1999(channelName)
		m_Indian_IS_456_2000 = New wDCoIndian_IS_456_2000(channelName)
		m_BS8110_97 = New wDCoBS8110_97(channelName)
		m_AS_3600_09 = New wDCoAS_3600_09(channelName)
		m_Chinese_2002 = New wDCoChinese_2002(channelName)
		m_Hong_Kong_CP_2013 = New wDCoHong_Kong_CP_2013(channelName)
		m_Italian_NTC_2008 = New wDCoItalianNTC2008C(channelName)
		m_Mexican_RCDF_2004 = New wDCoMexican_RCDF_2004(channelName)
		m_NZS_3101_2006 = New wDCoNZS_3101_2006(channelName)
		m_TS_500_2000 = New wDCoTS_500_2000(channelName)
	End Sub
End Class
