<System.Runtime.InteropServices.Guid("9aa52b2b-0ad3-4db8-9487-0abbe4115497")> _
Public Interface cDesignSteel

	#Region"cDesignSteel specific"
		'''Returns the Steel Frame Design results for the AISC360-05/IBC2006 design code.
		<System.Runtime.InteropServices.DispId(5)> _
		ReadOnly Property AISC360_05_IBC2006() As cDStAISC360_05_IBC2006

		'''Returns the Steel Frame Design results for the Canadian S16-09 design code.
		<System.Runtime.InteropServices.DispId(13)> _
		ReadOnly Property Canadian_S16_09() As cDStCanadian_S16_09

		'''Delete existing steel frame design results.  This must be done before changing some of the modeling data.
		'''Returns zero if the function is successful or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(17)> _
		Function DeleteResults() As Integer

		'''Returns the Steel Frame Design results for the Eurocode 3:2005 design code.
		<System.Runtime.InteropServices.DispId(19)> _
		ReadOnly Property Eurocode_3_2005() As cDStEurocode_3_2005

		'''Gets the current value of the Steel Design Code preference.
		'''Returns zero if the value is successfully retrieved or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(20)> _
		Function GetCode(ByRef CodeName As String) As Integer

		'''Gets the current Steel Combo Deflection Specification for design.
		'''Returns zero if the value is successfully retrieved or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(21)> _
		Function GetComboDeflection(ByRef NumberItems As Integer, ByRef MyName() As String) As Integer

		'''Gets the current Steel Combo Strength Specification for design.
		'''Returns zero if the value is successfully retrieved or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(22)> _
		Function GetComboStrength(ByRef NumberItems As Integer, ByRef MyName() As String) As Integer

		'''Retrieves the Steel Design Section specified for one or more frame objects.
		'''Returns zero if the values are successfully retrieved or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(23)> _
		Function GetDesignSection(ByVal Name As String, ByRef PropName As String) As Integer

		'''Gets the Steel Design Groups specified for design.
		'''Returns zero if the value is successfully retrieved or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(24)> _
		Function GetGroup(ByRef NumberItems As Integer, ByRef MyName() As String) As Integer

		'''This function is used to determine if any steel frame design results are available.
		'''Returns True if steel frame design results are available.
		<System.Runtime.InteropServices.DispId(65)> _
		Function GetResultsAvailable() As Boolean

		'''Retrieves the summary steel design results for one or more frame objects.
		'''Returns zero if the results are successfully retrieved or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(25)> _
		Function GetSummaryResults(ByVal Name As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef Ratio() As Double, ByRef RatioType() As Integer, ByRef Location() As Double, ByRef ComboName() As String, ByRef ErrorSummary() As String, ByRef WarningSummary() As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

		'''This function retrieves target design period and design displacement data.
		'''Returns zero if the values are successfully set or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(26)> _
		Function GetTargetDispl(ByRef NumberItems As Integer, ByRef LoadCase() As String, ByRef Point() As String, ByRef Displ() As Double, ByRef Active As Boolean) As Integer

		'''This function retrieves target design period and design displacement data.
		'''Returns zero if the values are successfully set or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(27)> _
		Function GetTargetPeriod(ByRef NumberItems As Integer, ByRef ModalCase As String, ByRef Mode() As Integer, ByRef Period() As Double, ByRef Active As Boolean) As Integer

		'''Resets the design overwrites for one or more frame objects and/or load combinations back to the default values.
		'''Returns zero if the values are successfully reset or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(33)> _
		Function ResetOverwrites() As Integer

		'''Sets the autoselect list to "Null" for the specified auto select section or steel design overwrite for a group.
		'''Returns zero if the autoselect list is successfully set to "Null" or nonzero if a failure occurs.
		<System.Runtime.InteropServices.DispId(34)> _
		Function SetAutoSelectNull(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

		'''Sets the Steel Design Code preference.
		'''Returns zero if the value is successfully set or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(35)> _
		Function SetCode(ByVal CodeName As String) As Integer

		'''Sets the current Steel Combo Deflection Specification for design.
		'''Returns zero if the value is successfully set or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(36)> _
		Function SetComboDeflection(ByVal Name As String, ByVal Selected As Boolean) As Integer

		'''Sets the current Steel Combo Strength Specification for design.
		'''Returns zero if the value is successfully set or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(37)> _
		Function SetComboStrength(ByVal Name As String, ByVal Selected As Boolean) As Integer

		'''Sets the  Steel Design Section overwrite for one or more frame objects.
		'''Returns zero if the value is successfully set or nonzero if a failure occurs.
		<System.Runtime.InteropServices.DispId(38)> _
		Function SetDesignSection(ByVal Name As String, ByVal PropName As String, ByVal LastAnalysis As Boolean, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

		'''Sets the Steel Design Groups for design.
		'''Returns zero if the value is successfully set or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(39)> _
		Function SetGroup(ByVal Name As String, ByVal Selected As Boolean) As Integer

		'''Sets target design period and design displacement data.
		'''Returns zero if the values are successfully set or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(40)> _
		Function SetTargetDispl(ByVal NumberItems As Integer, ByRef LoadCase() As String, ByRef Point() As String, ByRef Displ() As Double, Optional ByVal Active As Boolean = True) As Integer

		'''Sets target design period and design displacement data.
		'''Returns zero if the values are successfully set or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(41)> _
		Function SetTargetPeriod(ByVal NumberItems As Integer, ByVal ModalCase As String, ByRef Mode() As Integer, ByRef Period() As Double, Optional ByVal Active As Boolean = True) As Integer

		'''Starts the design process for steel.
		'''Returns zero if the values are successfully set or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(42)> _
		Function StartDesign() As Integer

		'''Determines if the design of each selected frame succeeded or failed. The success of failure is identified by a group of selected objects.
		'''Returns zero if the values are successfully set or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(45)> _
		Function VerifyPassed(ByRef NumberItems As Integer, ByRef N1 As Integer, ByRef N2 As Integer, ByRef MyName() As String) As Integer

		'''Reports if the design of the selected frame objects used the same section properties. Only straight concrete frame objects with end releases are excluded from this analysis.
		'''Returns zero if the values are successfully set or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(46)> _
		Function VerifySections(ByRef NumberItems As Integer, ByRef MyName() As String) As Integer

		'''Returns the Steel Frame Design results for the SP 16.13330.2011 design code.
		<System.Runtime.InteropServices.DispId(68)> _
		ReadOnly Property SP16_13330_2011() As cDStSP16_13330_2011

		'''Returns the Steel Frame Design results for the AISC-ASD89 design code.
		<System.Runtime.InteropServices.DispId(2)> _
		ReadOnly Property AISC_ASD89() As cDStAISC_ASD89

		'''The SAP2000 API provides an automatic generation utility for controlling the automatic selection of combos for cnorete design.  In normal use, the user first sets up the steel design preferences, overwrites, and active combos. Then, the user calls StartDesign to perform the steel design.  Even if the user does not utilize the automatic generation utility, StartDesign performs this generation and active selection process, using either all combos or the combos specified by the user as active steel combos.  In other words, to use the manual approach, the user must first specify active combos by calling SetComboStrength or SetComboDeflection, depending on whether the combo is to be used in strength or serviceablity checks.  If the user does not call one of these functions, the combo is taken to be active in both modes.  Then, the user calls SetAutoGenerate to disable the automatic generation utility, and finally StartDesign to perform the steel design.
		'''Returns zero if the values are successfully set or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(63)> _
		Function GetComboAutoGenerate(ByRef AutoGenerate As Boolean) As Integer

		'''Retrieves detailed steel design results as text for one or more frame objects.
		'''Returns zero if the results are successfully retrieved or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(54)> _
		Function GetDetailResultsText(ByVal Name As String, ByVal ItemType As eItemType, ByVal Table As Integer, ByVal Field As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef Text() As String) As Integer

		'''Retrieves detailed steel design results as values for one or more frame objects.
		'''Returns zero if the results are successfully retrieved or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(55)> _
		Function GetDetailResultsValue(ByVal Name As String, ByVal ItemType As eItemType, ByVal Table As Integer, ByVal Field As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef Value() As Double) As Integer

		'''Returns the Steel Frame Design results for the AISC360-10 design code.
		<System.Runtime.InteropServices.DispId(48)> _
		ReadOnly Property AISC360_10() As cDStAISC360_10

		'''Sets the automatic generation of combos for steel design to the value provided, which is utility which controls the selection of active combos.
		'''Returns zero if the values are successfully set or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(64)> _
		Function SetComboAutoGenerate(ByVal AutoGenerate As Boolean) As Integer

		'''Returns the Steel Frame Design results for the AISC360-16 design code.
		<System.Runtime.InteropServices.DispId(67)> _
		ReadOnly Property AISC360_16() As cDStAISC360_16

		'''Returns the Steel Frame Design results for the AISC-LRFD93 design code.
		<System.Runtime.InteropServices.DispId(3)> _
		ReadOnly Property AISC_LRFD93() As cDStAISC_LRFD93

		'''Returns the Steel Frame Design results for the Australian AS 4100-98 design code.
		<System.Runtime.InteropServices.DispId(9)> _
		ReadOnly Property Australian_AS4100_98() As cDStAustralian_AS4100_98

		'''Returns the Steel Frame Design results for the BS5950 2000 design code.
		<System.Runtime.InteropServices.DispId(10)> _
		ReadOnly Property BS5950_2000() As cDStBS5950_2000

		'''Returns the Steel Frame Design results for the Chinese 2010 design code.
		<System.Runtime.InteropServices.DispId(15)> _
		ReadOnly Property Chinese_2010() As cDStChinese_2010

		'''Returns the Steel Frame Design results for the Chinese 2018 design code.
		<System.Runtime.InteropServices.DispId(70)> _
		ReadOnly Property Chinese_2018() As cDStChinese_2018

		'''Returns the Steel Frame Design results for the Indian IS 800:2007 design code.
		<System.Runtime.InteropServices.DispId(29)> _
		ReadOnly Property Indian_IS_800_2007() As cDStIndian_IS_800_2007

		'''Returns the Steel Frame Design results for the New Zealand NZS 3404-97 design code.
		<System.Runtime.InteropServices.DispId(31)> _
		ReadOnly Property NewZealand_NZS3404_97() As cDStNewZealand_NZS3404_97

		'''Returns the Steel Frame Design results for the Italian NTC 2008 design code.
		<System.Runtime.InteropServices.DispId(60)> _
		ReadOnly Property Italian_NTC_2008() As cDStItalianNTC2008S

		'''Returns the Steel Frame Design results for the Italian NTC 2018 design code.
		<System.Runtime.InteropServices.DispId(69)> _
		ReadOnly Property Italian_NTC_2018() As cDStItalianNTC2018S

		'''Returns the Steel Frame Design results for the API RP2A-LRFD 97 design code.
		<System.Runtime.InteropServices.DispId(6)> _
		ReadOnly Property API_RP2A_LRFD97() As cDStAPI_RP2A_LRFD97

		'''Returns the Steel Frame Design results for the API RP2A-WSD2000 design code.
		<System.Runtime.InteropServices.DispId(7)> _
		ReadOnly Property API_RP2A_WSD2000() As cDStAPI_RP2A_WSD2000

		'''Returns the Steel Frame Design results for the API RP2A-WSD2014 design code.
		<System.Runtime.InteropServices.DispId(66)> _
		ReadOnly Property API_RP2A_WSD2014() As cDStAPI_RP2A_WSD2014

		'''Returns the Steel Frame Design results for the ASCE 10-97 design code.
		<System.Runtime.InteropServices.DispId(8)> _
		ReadOnly Property ASCE_10_97() As cDStASCE_10_97

		'''Returns the Steel Frame Design results for the Chinese 2002 design code.
		<System.Runtime.InteropServices.DispId(14)> _
		ReadOnly Property Chinese_2002() As cDStChinese_2002

		'''Returns the Steel Frame Design results for the Norsok N-004 2013 design code.
		<System.Runtime.InteropServices.DispId(62)> _
		ReadOnly Property Norsok_N0042013() As cDStNorsok_N0042013

		'''Returns the Steel Frame Design results for the Canadian S16-14 design code.
		<System.Runtime.InteropServices.DispId(72)> _
		ReadOnly Property Canadian_S16_14() As cDStCanadian_S16_14


#End Region
End Interface
