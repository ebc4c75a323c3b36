' Presents the steel design interface cDesignSteel over the object held by the cWrapper base.
' Run-level calls go straight to ObjInner with their arguments and return its result unchanged.
' These include setting the code, choosing strength and deflection combinations and groups,
' setting target displacements and periods, starting design, verifying, and reading summary or
' detailed results. Per-code overwrite and preference access goes through child wrappers such as
' wDStAISC360_10, built once in the constructors and handed back by read-only properties. Children
' and parent share one target, since each child is built from the matching member of the same
' inner object or from the same channel name.
Option Strict Off
Option Explicit On

Friend Class wDesignSteel
	Inherits cWrapper(Of cDesignSteel)
	Implements cDesignSteel
	
	
	''' <summary>
	''' Stored child wrappers, one per code interface. Each is set in both constructors and never
	''' reassigned afterwards, so property reads always return the same instance.
	''' </summary>
	Private m_AISC360_05_IBC2006 As wDStAISC360_05_IBC2006
	Private m_Canadian_S16_09 As wDStCanadian_S16_09
	Private m_SP16_13330_2011 As wDStSP16_13330_2011
	Private m_Eurocode_3_2005 As wDStEurocode_3_2005
	Private m_AISC_ASD89 As wDStAISC_ASD89
	Private m_AISC360_10 As wDStAISC360_10
	Private m_AISC360_16 As wDStAISC360_16
	Private m_AISC_LRFD93 As wDStAISC_LRFD93
	Private m_Australian_AS4100_98 As wDStAustralian_AS4100_98
	Private m_BS5950_2000 As wDStBS5950_2000
	Private m_Chinese_2010 As wDStChinese_2010
	Private m_Chinese_2018 As wDStChinese_2018
	Private m_Indian_IS_800_2007 As wDStIndian_IS_800_2007
	Private m_NewZealand_NZS3404_97 As wDStNewZealand_NZS3404_97
	Private m_Italian_NTC_2008 As wDStItalianNTC2008S
	Private m_Italian_NTC_2018 As wDStItalianNTC2018S
	Private m_API_RP2A_LRFD97 As wDStAPI_RP2A_LRFD97
	Private m_API_RP2A_WSD2000 As wDStAPI_RP2A_WSD2000
	Private m_API_RP2A_WSD2014 As wDStAPI_RP2A_WSD2014
	Private m_ASCE_10_97 As wDStASCE_10_97
	Private m_Chinese_2002 As wDStChinese_2002
	Private m_Norsok_N0042013 As wDStNorsok_N0042013
	Private m_Canadian_S16_14 As wDStCanadian_S16_14
	
	
	''' <summary>
	''' Returns the stored wDStAISC360_05_IBC2006, whose calls forward to the inner
	''' AISC360_05_IBC2006 object or over the channel.
	''' </summary>
	Private ReadOnly Property cDesignSteel_AISC360_05_IBC2006() As cDStAISC360_05_IBC2006 Implements cDesignSteel.AISC360_05_IBC2006
		Get
			cDesignSteel_AISC360_05_IBC2006 = m_AISC360_05_IBC2006
		End Get
	End Property
	
	''' <summary>
	''' Only reads the field; no object is created or fetched at call time.
	''' </summary>
	Private ReadOnly Property cDesignSteel_Canadian_S16_09() As cDStCanadian_S16_09 Implements cDesignSteel.Canadian_S16_09
		Get
			cDesignSteel_Canadian_S16_09 = m_Canadian_S16_09
		End Get
	End Property
	
	''' <summary>
	''' The concrete child type widens to the interface type on return.
	''' </summary>
	Private ReadOnly Property cDesignSteel_SP16_13330_2011() As cDStSP16_13330_2011 Implements cDesignSteel.SP16_13330_2011
		Get
			cDesignSteel_SP16_13330_2011 = m_SP16_13330_2011
		End Get
	End Property
	
	''' <summary>
	''' Forwarded with no arguments; this wrapper holds no results of its own to clear.
	''' </summary>
	Private Function cDesignSteel_DeleteResults() As Integer Implements cDesignSteel.DeleteResults
		cDesignSteel_DeleteResults = ObjInner.DeleteResults
	End Function
	
	Private ReadOnly Property cDesignSteel_Eurocode_3_2005() As cDStEurocode_3_2005 Implements cDesignSteel.Eurocode_3_2005
		Get
			cDesignSteel_Eurocode_3_2005 = m_Eurocode_3_2005
		End Get
	End Property
	
	''' <summary>
	''' CodeName is ByRef so the inner call can write the active code name back; the Integer is its
	''' status.
	''' </summary>
	Private Function cDesignSteel_GetCode(ByRef CodeName As String) As Integer Implements cDesignSteel.GetCode
		cDesignSteel_GetCode = ObjInner.GetCode(CodeName)
	End Function
	
	''' <summary>
	''' Count and names both come back through ByRef arguments filled by the inner call.
	''' </summary>
	Private Function cDesignSteel_GetComboDeflection(ByRef NumberItems As Integer, ByRef MyName() As String) As Integer Implements cDesignSteel.GetComboDeflection
		cDesignSteel_GetComboDeflection = ObjInner.GetComboDeflection(NumberItems, MyName)
	End Function
	
	''' <summary>
	''' Same shape as GetComboDeflection, forwarding to the strength list instead.
	''' </summary>
	Private Function cDesignSteel_GetComboStrength(ByRef NumberItems As Integer, ByRef MyName() As String) As Integer Implements cDesignSteel.GetComboStrength
		cDesignSteel_GetComboStrength = ObjInner.GetComboStrength(NumberItems, MyName)
	End Function
	
	''' <summary>
	''' PropName is ByRef and receives the inner answer for Name.
	''' </summary>
	Private Function cDesignSteel_GetDesignSection(ByVal Name As String, ByRef PropName As String) As Integer Implements cDesignSteel.GetDesignSection
		cDesignSteel_GetDesignSection = ObjInner.GetDesignSection(Name, PropName)
	End Function
	
	''' <summary>
	''' NumberItems and MyName are outputs written by the inner call.
	''' </summary>
	Private Function cDesignSteel_GetGroup(ByRef NumberItems As Integer, ByRef MyName() As String) As Integer Implements cDesignSteel.GetGroup
		cDesignSteel_GetGroup = ObjInner.GetGroup(NumberItems, MyName)
	End Function
	
	''' <summary>
	''' Returns the inner Boolean directly, not an Integer status like most members.
	''' </summary>
	Private Function cDesignSteel_GetResultsAvailable() As Boolean Implements cDesignSteel.GetResultsAvailable
		cDesignSteel_GetResultsAvailable = ObjInner.GetResultsAvailable
	End Function
	
	''' <summary>
	''' Name and ItemType go inward; NumberItems and all arrays are ByRef and passed positionally,
	''' so their order here must match the inner signature or results would land in the wrong
	''' arrays. Omitting ItemType sends eItemType.Objects.
	''' </summary>
	Private Function cDesignSteel_GetSummaryResults(ByVal Name As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef Ratio() As Double, ByRef RatioType() As Integer, ByRef Location() As Double, ByRef ComboName() As String, ByRef ErrorSummary() As String, ByRef WarningSummary() As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDesignSteel.GetSummaryResults
		cDesignSteel_GetSummaryResults = ObjInner.GetSummaryResults(Name, NumberItems, FrameName, Ratio, RatioType, Location, ComboName, ErrorSummary, WarningSummary, ItemType)
	End Function
	
	''' <summary>
	''' Everything, including Active, is ByRef, so every value here is read back from the inner
	''' call.
	''' </summary>
	Private Function cDesignSteel_GetTargetDispl(ByRef NumberItems As Integer, ByRef LoadCase() As String, ByRef Point() As String, ByRef Displ() As Double, ByRef Active As Boolean) As Integer Implements cDesignSteel.GetTargetDispl
		cDesignSteel_GetTargetDispl = ObjInner.GetTargetDispl(NumberItems, LoadCase, Point, Displ, Active)
	End Function
	
	''' <summary>
	''' ModalCase is ByRef here, whereas SetTargetPeriod takes it ByVal; the inner call fills it
	''' along with the arrays and Active.
	''' </summary>
	Private Function cDesignSteel_GetTargetPeriod(ByRef NumberItems As Integer, ByRef ModalCase As String, ByRef Mode() As Integer, ByRef Period() As Double, ByRef Active As Boolean) As Integer Implements cDesignSteel.GetTargetPeriod
		cDesignSteel_GetTargetPeriod = ObjInner.GetTargetPeriod(NumberItems, ModalCase, Mode, Period, Active)
	End Function
	
	''' <summary>
	''' Any overwrite values live in the inner object; nothing is cleared on this side.
	''' </summary>
	Private Function cDesignSteel_ResetOverwrites() As Integer Implements cDesignSteel.ResetOverwrites
		cDesignSteel_ResetOverwrites = ObjInner.ResetOverwrites
	End Function
	
	''' <summary>
	''' Only Name and ItemType are passed; ItemType defaults to eItemType.Objects.
	''' </summary>
	Private Function cDesignSteel_SetAutoSelectNull(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDesignSteel.SetAutoSelectNull
		cDesignSteel_SetAutoSelectNull = ObjInner.SetAutoSelectNull(Name, ItemType)
	End Function
	
	''' <summary>
	''' The code name is passed by value as given; acceptance is decided by the inner call.
	''' </summary>
	Private Function cDesignSteel_SetCode(ByVal CodeName As String) As Integer Implements cDesignSteel.SetCode
		cDesignSteel_SetCode = ObjInner.SetCode(CodeName)
	End Function
	
	''' <summary>
	''' Name picks the combination and Selected is forwarded unchanged.
	''' </summary>
	Private Function cDesignSteel_SetComboDeflection(ByVal Name As String, ByVal Selected As Boolean) As Integer Implements cDesignSteel.SetComboDeflection
		cDesignSteel_SetComboDeflection = ObjInner.SetComboDeflection(Name, Selected)
	End Function
	
	''' <summary>
	''' Same forwarding as SetComboDeflection, for the strength list.
	''' </summary>
	Private Function cDesignSteel_SetComboStrength(ByVal Name As String, ByVal Selected As Boolean) As Integer Implements cDesignSteel.SetComboStrength
		cDesignSteel_SetComboStrength = ObjInner.SetComboStrength(Name, Selected)
	End Function
	
	''' <summary>
	''' PropName, LastAnalysis and ItemType go inward unchanged; ItemType defaults to
	''' eItemType.Objects.
	''' </summary>
	Private Function cDesignSteel_SetDesignSection(ByVal Name As String, ByVal PropName As String, ByVal LastAnalysis As Boolean, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDesignSteel.SetDesignSection
		cDesignSteel_SetDesignSection = ObjInner.SetDesignSection(Name, PropName, LastAnalysis, ItemType)
	End Function
	
	''' <summary>
	''' Name and Selected go to the inner group setting unchanged.
	''' </summary>
	Private Function cDesignSteel_SetGroup(ByVal Name As String, ByVal Selected As Boolean) As Integer Implements cDesignSteel.SetGroup
		cDesignSteel_SetGroup = ObjInner.SetGroup(Name, Selected)
	End Function
	
	''' <summary>
	''' NumberItems is ByVal while the three arrays are ByRef, and the count is not checked against
	''' the array lengths here. Calling with 2 and three two-element arrays but no Active sends
	''' Active = True.
	''' </summary>
	Private Function cDesignSteel_SetTargetDispl(ByVal NumberItems As Integer, ByRef LoadCase() As String, ByRef Point() As String, ByRef Displ() As Double, Optional ByVal Active As Boolean = True) As Integer Implements cDesignSteel.SetTargetDispl
		cDesignSteel_SetTargetDispl = ObjInner.SetTargetDispl(NumberItems, LoadCase, Point, Displ, Active)
	End Function
	
	''' <summary>
	''' ModalCase and NumberItems go by value, Mode and Period by reference. Omitting Active
	''' forwards True, so a call with (3, caseName, modes, periods) arrives as (3, caseName, modes,
	''' periods, True).
	''' </summary>
	Private Function cDesignSteel_SetTargetPeriod(ByVal NumberItems As Integer, ByVal ModalCase As String, ByRef Mode() As Integer, ByRef Period() As Double, Optional ByVal Active As Boolean = True) As Integer Implements cDesignSteel.SetTargetPeriod
		cDesignSteel_SetTargetPeriod = ObjInner.SetTargetPeriod(NumberItems, ModalCase, Mode, Period, Active)
	End Function
	
	''' <summary>
	''' No precondition is checked before forwarding; any required earlier setup is the inner
	''' object's concern.
	''' </summary>
	Private Function cDesignSteel_StartDesign() As Integer Implements cDesignSteel.StartDesign
		cDesignSteel_StartDesign = ObjInner.StartDesign
	End Function
	
	''' <summary>
	''' All arguments are ByRef and forwarded in order, so their values come from the inner call.
	''' </summary>
	Private Function cDesignSteel_VerifyPassed(ByRef NumberItems As Integer, ByRef N1 As Integer, ByRef N2 As Integer, ByRef MyName() As String) As Integer Implements cDesignSteel.VerifyPassed
		cDesignSteel_VerifyPassed = ObjInner.VerifyPassed(NumberItems, N1, N2, MyName)
	End Function
	
	''' <summary>
	''' NumberItems and MyName return through ByRef.
	''' </summary>
	Private Function cDesignSteel_VerifySections(ByRef NumberItems As Integer, ByRef MyName() As String) As Integer Implements cDesignSteel.VerifySections
		cDesignSteel_VerifySections = ObjInner.VerifySections(NumberItems, MyName)
	End Function
	
	''' <summary>
	''' Returns the child created in the constructor; repeated reads give the same object.
	''' </summary>
	Private ReadOnly Property cDesignSteel_AISC_ASD89() As cDStAISC_ASD89 Implements cDesignSteel.AISC_ASD89
		Get
			cDesignSteel_AISC_ASD89 = m_AISC_ASD89
		End Get
	End Property
	
	''' <summary>
	''' AutoGenerate is ByRef so the inner flag comes back to the caller.
	''' </summary>
	Private Function cDesignSteel_GetComboAutoGenerate(ByRef AutoGenerate As Boolean) As Integer Implements cDesignSteel.GetComboAutoGenerate
		cDesignSteel_GetComboAutoGenerate = ObjInner.GetComboAutoGenerate(AutoGenerate)
	End Function
	
	''' <summary>
	''' Here ItemType is required and sits second, unlike the optional trailing ItemType elsewhere;
	''' Table and Field go inward with Name, and FrameName and Text come back ByRef.
	''' </summary>
	Private Function cDesignSteel_GetDetailResultsText(ByVal Name As String, ByVal ItemType As eItemType, ByVal Table As Integer, ByVal Field As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef Text() As String) As Integer Implements cDesignSteel.GetDetailResultsText
		cDesignSteel_GetDetailResultsText = ObjInner.GetDetailResultsText(Name, ItemType, Table, Field, NumberItems, FrameName, Text)
	End Function
	
	''' <summary>
	''' Same arguments as GetDetailResultsText, but the values come back as Double in Value.
	''' </summary>
	Private Function cDesignSteel_GetDetailResultsValue(ByVal Name As String, ByVal ItemType As eItemType, ByVal Table As Integer, ByVal Field As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef Value() As Double) As Integer Implements cDesignSteel.GetDetailResultsValue
		cDesignSteel_GetDetailResultsValue = ObjInner.GetDetailResultsValue(Name, ItemType, Table, Field, NumberItems, FrameName, Value)
	End Function
	
	''' <summary>
	''' Reads the stored wDStAISC360_10, the same instance every time.
	''' </summary>
	Private ReadOnly Property cDesignSteel_AISC360_10() As cDStAISC360_10 Implements cDesignSteel.AISC360_10
		Get
			cDesignSteel_AISC360_10 = m_AISC360_10
		End Get
	End Property
	
	Private ReadOnly Property cDesignSteel_AISC360_16() As cDStAISC360_16 Implements cDesignSteel.AISC360_16
		Get
			cDesignSteel_AISC360_16 = m_AISC360_16
		End Get
	End Property
	
	''' <summary>
	''' The flag is passed by value; the inner status is returned unchanged.
	''' </summary>
	Private Function cDesignSteel_SetComboAutoGenerate(ByVal AutoGenerate As Boolean) As Integer Implements cDesignSteel.SetComboAutoGenerate
		cDesignSteel_SetComboAutoGenerate = ObjInner.SetComboAutoGenerate(AutoGenerate)
	End Function
	
	''' <summary>
	''' Like the other code properties below, this only returns the field set during construction.
	''' </summary>
	Private ReadOnly Property cDesignSteel_AISC_LRFD93() As cDStAISC_LRFD93 Implements cDesignSteel.AISC_LRFD93
		Get
			cDesignSteel_AISC_LRFD93 = m_AISC_LRFD93
		End Get
	End Property
	
	Private ReadOnly Property cDesignSteel_Australian_AS4100_98() As cDStAustralian_AS4100_98 Implements cDesignSteel.Australian_AS4100_98
		Get
			cDesignSteel_Australian_AS4100_98 = m_Australian_AS4100_98
		End Get
	End Property
	
	Private ReadOnly Property cDesignSteel_BS5950_2000() As cDStBS5950_2000 Implements cDesignSteel.BS5950_2000
		Get
			cDesignSteel_BS5950_2000 = m_BS5950_2000
		End Get
	End Property
	
	Private ReadOnly Property cDesignSteel_Chinese_2010() As cDStChinese_2010 Implements cDesignSteel.Chinese_2010
		Get
			cDesignSteel_Chinese_2010 = m_Chinese_2010
		End Get
	End Property
	
	Private ReadOnly Property cDesignSteel_Chinese_2018() As cDStChinese_2018 Implements cDesignSteel.Chinese_2018
		Get
			cDesignSteel_Chinese_2018 = m_Chinese_2018
		End Get
	End Property
	
	Private ReadOnly Property cDesignSteel_Indian_IS_800_2007() As cDStIndian_IS_800_2007 Implements cDesignSteel.Indian_IS_800_2007
		Get
			cDesignSteel_Indian_IS_800_2007 = m_Indian_IS_800_2007
		End Get
	End Property
	
	Private ReadOnly Property cDesignSteel_NewZealand_NZS3404_97() As cDStNewZealand_NZS3404_97 Implements cDesignSteel.NewZealand_NZS3404_97
		Get
			cDesignSteel_NewZealand_NZS3404_97 = m_NewZealand_NZS3404_97
		End Get
	End Property
	
	''' <summary>
	''' The field and return types carry the ItalianNTC2008S names; the child wraps the inner
	''' Italian_NTC_2008 member or the channel name.
	''' </summary>
	Private ReadOnly Property cDesignSteel_Italian_NTC_2008() As cDStItalianNTC2008S Implements cDesignSteel.Italian_NTC_2008
		Get
			cDesignSteel_Italian_NTC_2008 = m_Italian_NTC_2008
		End Get
	End Property
	
	''' <summary>
	''' The 2018 child is separate from the 2008 one; each has its own field and inner member.
	''' </summary>
	Private ReadOnly Property cDesignSteel_Italian_NTC_2018() As cDStItalianNTC2018S Implements cDesignSteel.Italian_NTC_2018
		Get
			cDesignSteel_Italian_NTC_2018 = m_Italian_NTC_2018
		End Get
	End Property
	
	Private ReadOnly Property cDesignSteel_API_RP2A_LRFD97() As cDStAPI_RP2A_LRFD97 Implements cDesignSteel.API_RP2A_LRFD97
		Get
			cDesignSteel_API_RP2A_LRFD97 = m_API_RP2A_LRFD97
		End Get
	End Property
	
	Private ReadOnly Property cDesignSteel_API_RP2A_WSD2000() As cDStAPI_RP2A_WSD2000 Implements cDesignSteel.API_RP2A_WSD2000
		Get
			cDesignSteel_API_RP2A_WSD2000 = m_API_RP2A_WSD2000
		End Get
	End Property
	
	Private ReadOnly Property cDesignSteel_API_RP2A_WSD2014() As cDStAPI_RP2A_WSD2014 Implements cDesignSteel.API_RP2A_WSD2014
		Get
			cDesignSteel_API_RP2A_WSD2014 = m_API_RP2A_WSD2014
		End Get
	End Property
	
	Private ReadOnly Property cDesignSteel_ASCE_10_97() As cDStASCE_10_97 Implements cDesignSteel.ASCE_10_97
		Get
			cDesignSteel_ASCE_10_97 = m_ASCE_10_97
		End Get
	End Property
	
	Private ReadOnly Property cDesignSteel_Chinese_2002() As cDStChinese_2002 Implements cDesignSteel.Chinese_2002
		Get
			cDesignSteel_Chinese_2002 = m_Chinese_2002
		End Get
	End Property
	
	Private ReadOnly Property cDesignSteel_Norsok_N0042013() As cDStNorsok_N0042013 Implements cDesignSteel.Norsok_N0042013
		Get
			cDesignSteel_Norsok_N0042013 = m_Norsok_N0042013
		End Get
	End Property
	
	''' <summary>
	''' Last code property; like the rest, it never touches ObjInner when read.
	''' </summary>
	Private ReadOnly Property cDesignSteel_Canadian_S16_14() As cDStCanadian_S16_14 Implements cDesignSteel.Canadian_S16_14
		Get
			cDesignSteel_Canadian_S16_14 = m_Canadian_S16_14
		End Get
	End Property
	
	''' <summary>
	''' Used when a live inner object is given: the base stores it, then each child is built from
	''' the matching member of Me.ObjInner, tying every child to the same inner object as this
	''' wrapper.
	''' </summary>
	Public Sub New(ByVal objInner As Object)
		MyBase.New(objInner)
		' Children read Me.ObjInner, so they are built only after MyBase.New has run; VB requires
		' that call first anyway.
		m_AISC360_05_IBC2006 = New wDStAISC360_05_IBC2006(Me.ObjInner.AISC360_05_IBC2006)
		m_Canadian_S16_09 = New wDStCanadian_S16_09(Me.ObjInner.Canadian_S16_09)
		m_Eurocode_3_2005 = New wDStEurocode_3_2005(Me.ObjInner.Eurocode_3_2005)
		m_SP16_13330_2011 = New wDStSP16_13330_2011(Me.ObjInner.SP16_13330_2011)
		m_AISC_ASD89 = New wDStAISC_ASD89(Me.ObjInner.AISC_ASD89)
		m_AISC360_10 = New wDStAISC360_10(Me.ObjInner.AISC360_10)
		m_AISC360_16 = New wDStAISC360_16(Me.ObjInner.AISC360_16)
		m_AISC_LRFD93 = New wDStAISC_LRFD93(Me.ObjInner.AISC_LRFD93)
		m_Australian_AS4100_98 = New wDStAustralian_AS4100_98(Me.ObjInner.Australian_AS4100_98)
		m_BS5950_2000 = New wDStBS5950_2000(Me.ObjInner.BS5950_2000)
		m_Chinese_2010 = New wDStChinese_2010(Me.ObjInner.Chinese_2010)
		m_Chinese_2018 = New wDStChinese_2018(Me.ObjInner.Chinese_2018)
		m_Indian_IS_800_2007 = New wDStIndian_IS_800_2007(Me.ObjInner.Indian_IS_800_2007)
		m_NewZealand_NZS3404_97 = New wDStNewZealand_NZS3404_97(Me.ObjInner.NewZealand_NZS3404_97)
		m_Italian_NTC_2008 = New wDStItalianNTC2008S(Me.ObjInner.Italian_NTC_2008)
		m_Italian_NTC_2018 = New wDStItalianNTC2018S(Me.ObjInner.Italian_NTC_2018)
		m_API_RP2A_LRFD97 = New wDStAPI_RP2A_LRFD97(Me.ObjInner.API_RP2A_LRFD97)
		m_API_RP2A_WSD2000 = New wDStAPI_RP2A_WSD2000(Me.ObjInner.API_RP2A_WSD2000)
		m_API_RP2A_WSD2014 = New wDStAPI_RP2A_WSD2014(Me.ObjInner.API_RP2A_WSD2014)
		m_ASCE_10_97 = New wDStASCE_10_97(Me.ObjInner.ASCE_10_97)
		m_Chinese_2002 = New wDStChinese_2002(Me.ObjInner.Chinese_2002)
		m_Norsok_N0042013 = New wDStNorsok_N0042013(Me.ObjInner.Norsok_N0042013)
		m_Canadian_S16_14 = New wDStCanadian_S16_14(Me.ObjInner.Canadian_S16_14)
	End Sub
	
	''' <summary>
	''' Used when only a channel name is given: the base and every child receive that same name, so
	''' all address one target.
	''' </summary>
	Public Sub New(ByVal channelName As String)
		MyBase.New(channelName)
		m_AISC360_05_IBC2006 = New wDStAISC360_05_IBC2006(channelName)
		m_Canadian_S16_09 = New wDStCanadian_S16_09(channelName)
		m_Eurocode_3_2005 = New wDStEurocode_3_2005(channelName)
		m_SP16_13330_2011 = New wDStSP16_13330_2011(channelName)
		m_AISC_ASD89 = New wDStAISC_ASD89(channelName)
		m_AISC360_10 = New wDStAISC360_10(channelName)
		m_AISC360_16 = New wDStAISC360_16(channelName)
		m_AISC_LRFD93 = New wDStAISC_LRFD93(channelName)
		m_Australian_AS4100_98 = New wDStAustralian_AS4100_98(channelName)
		m_BS5950_2000 = New wDStBS5950_2000(channelName)
		m_Chinese_2010 = New wDStChinese_2010(channelName)
		m_Chinese_2018 = New wDStChinese_2018(channelName)
		m_Indian_IS_800_2007 = New wDStIndian_IS_800_2007(channelName)
		m_NewZealand_NZS3404_97 = New wDStNewZealand_NZS3404_97(channelName)
		' Here the 2018 child is created before the 2008 one; each assigns its own field, so the
		' order does not change what the properties return.
		m_Italian_NTC_2018 = New wDStItalianNTC2018S(channelName)
		m_Italian_NTC_2008 = New wDStItalianNTC2008S(channelName)
		m_API_RP2A_LRFD97 = New wDStAPI_RP2A_LRFD97(channelName)
		m_API_RP2A_WSD2000 = New wDStAPI_RP2A_WSD2000(channelName)
		m_API_RP2A_WSD2014 = New wDStAPI_RP2A_WSD2014(channelName)
		m_ASCE_10_97 = New wDStASCE_10_97(channelName)
		m_Chinese_2002 = New wDStChinese_2002(channelName)
		m_Norsok_N0042013 = New wDStNorsok_N0042013(channelName)
		m_Canadian_S16_14 = New wDStCanadian_S16_14(channelName)
	End Sub
End Class
