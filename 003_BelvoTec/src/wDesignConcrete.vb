''' <summary>
''' Presents the concrete frame design interface by forwarding design, code, combo, section and
''' summary-result calls to the inner object of the cWrapper base, and by handing out one
''' sub-wrapper per design code. Each code property builds its wrapper lazily on first read from
''' SafeProp applied to a selector of the matching inner member, stores it in a private field, and
''' returns that same instance on later reads. Several properties and one method first call
''' CheckVersionProperty or CheckVersionMethod, and a True result yields Nothing or -99 instead of
''' touching the inner object. Otherwise the methods return the inner integer or Boolean result
''' unchanged.
''' </summary>
Friend Class wDesignConcrete
    Inherits cWrapper(Of cDesignConcrete)
    Implements cDesignConcrete

    Private ReadOnly Property ACI318_08_IBC2009 As cDCoACI318_08_IBC2009 Implements cDesignConcrete.ACI318_08_IBC2009
        Get
            ' The field is Nothing only until the first read, so SafeProp and the
            ' wDCoACI318_08_IBC2009 constructor run once and later reads return the cached
            ' wrapper. The child receives OAPIVersionNumberGUI as its version, not a value
            ' supplied to this property.
            If m_ACI318_08_IBC2009 Is Nothing Then m_ACI318_08_IBC2009 = New wDCoACI318_08_IBC2009(SafeProp(Function(t) t.ACI318_08_IBC2009), OAPIVersionNumberGUI)
            Return m_ACI318_08_IBC2009
        End Get
    End Property
    ''' <summary>
    ''' Backing field for the lazily built wrapper. It is typed as the wrapper class, and the
    ''' property hands it out through the interface type.
    ''' </summary>
    Private m_ACI318_08_IBC2009 As wDCoACI318_08_IBC2009

    Private ReadOnly Property ACI318_14 As cDCoACI318_14 Implements cDesignConcrete.ACI318_14
        Get
            ' The version check runs before the cache test on every read, so a blocked read
            ' returns Nothing and leaves m_ACI318_14 unset. Here 0 is passed in the first
            ' position, where ACI318_19 passes 1.006.
            If CheckVersionProperty(0, 1.012, 1.012, 0, 0) Then Return Nothing
            If m_ACI318_14 Is Nothing Then m_ACI318_14 = New wDCoACI318_14(SafeProp(Function(t) t.ACI318_14), OAPIVersionNumberGUI)
            Return m_ACI318_14
        End Get
    End Property
    Private m_ACI318_14 As wDCoACI318_14

    Private ReadOnly Property ACI318_19 As cDCoACI318_19 Implements cDesignConcrete.ACI318_19
        Get
            ' Same gate-then-cache order as ACI318_14 but with five different thresholds; only the
            ' arguments to CheckVersionProperty decide which reads get Nothing.
            If CheckVersionProperty(1.006, 1.012, 1.012, 1.006, 0) Then Return Nothing
            If m_ACI318_19 Is Nothing Then m_ACI318_19 = New wDCoACI318_19(SafeProp(Function(t) t.ACI318_19), OAPIVersionNumberGUI)
            Return m_ACI318_19
        End Get
    End Property
    Private m_ACI318_19 As wDCoACI318_19

    Private ReadOnly Property Eurocode_2_2004 As cDCoEurocode_2_2004 Implements cDesignConcrete.Eurocode_2_2004
        Get
            ' Ungated like ACI318_08_IBC2009: the first read creates the Eurocode wrapper from
            ' SafeProp(Function(t) t.Eurocode_2_2004), and each later read returns the same
            ' object.
            If m_Eurocode_2_2004 Is Nothing Then m_Eurocode_2_2004 = New wDCoEurocode_2_2004(SafeProp(Function(t) t.Eurocode_2_2004), OAPIVersionNumberGUI)
            Return m_Eurocode_2_2004
        End Get
    End Property
    Private m_Eurocode_2_2004 As wDCoEurocode_2_2004

    Private ReadOnly Property Chinese_2002 As cDCoChinese_2002 Implements cDesignConcrete.Chinese_2002
        Get
            If m_Chinese_2002 Is Nothing Then m_Chinese_2002 = New wDCoChinese_2002(SafeProp(Function(t) t.Chinese_2002), OAPIVersionNumberGUI)
            Return m_Chinese_2002
        End Get
    End Property
    Private m_Chinese_2002 As wDCoChinese_2002

    Private ReadOnly Property Chinese_2010 As cDCoChinese_2010 Implements cDesignConcrete.Chinese_2010
        Get
            If m_Chinese_2010 Is Nothing Then m_Chinese_2010 = New wDCoChinese_2010(SafeProp(Function(t) t.Chinese_2010), OAPIVersionNumberGUI)
            Return m_Chinese_2010
        End Get
    End Property
    Private m_Chinese_2010 As wDCoChinese_2010

    Private ReadOnly Property SP63_13330_2012 As cDCoSP63133302011 Implements cDesignConcrete.SP63_13330_2012
        Get
            ' The interface member is named SP63_13330_2012, while the wrapper class it builds is
            ' wDCoSP63133302011; the lambda selects the inner SP63_13330_2012 member.
            If m_SP63_13330_2012 Is Nothing Then m_SP63_13330_2012 = New wDCoSP63133302011(SafeProp(Function(t) t.SP63_13330_2012), OAPIVersionNumberGUI)
            Return m_SP63_13330_2012
        End Get
    End Property
    Private m_SP63_13330_2012 As wDCoSP63133302011

    ''' <summary>
    ''' CodeName is ByRef, so the name the inner GetCode writes reaches the caller through the
    ''' argument, while the function result carries the inner status.
    ''' </summary>
    Private Function GetCode(ByRef CodeName As String) As Integer Implements cDesignConcrete.GetCode
        GetCode = ObjInner.GetCode(CodeName)
    End Function

    Private Function GetDesignSection(Name As String, ByRef PropName As String) As Integer Implements cDesignConcrete.GetDesignSection
        GetDesignSection = ObjInner.GetDesignSection(Name, PropName)
    End Function

    Private Function GetResultsAvailable() As Boolean Implements cDesignConcrete.GetResultsAvailable
        GetResultsAvailable = ObjInner.GetResultsAvailable()
    End Function

    ''' <summary>
    ''' All fifteen ByRef outputs are forwarded in interface order, so the arrays and NumberItems
    ''' filled by the inner call become the caller's. Swapping two same-typed arrays such as TopArea
    ''' and BotArea would still compile but would misroute results.
    ''' </summary>
    Private Function GetSummaryResultsBeam(Name As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef Location() As Double, ByRef TopCombo() As String, ByRef TopArea() As Double, ByRef BotCombo() As String, ByRef BotArea() As Double, ByRef VMajorCombo() As String, ByRef VMajorArea() As Double, ByRef TLCombo() As String, ByRef TLArea() As Double, ByRef TTCombo() As String, ByRef TTArea() As Double, ByRef ErrorSummary() As String, ByRef WarningSummary() As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cDesignConcrete.GetSummaryResultsBeam
        GetSummaryResultsBeam = ObjInner.GetSummaryResultsBeam(Name, NumberItems, FrameName, Location, TopCombo, TopArea, BotCombo, BotArea, VMajorCombo, VMajorArea, TLCombo, TLArea, TTCombo, TTArea, ErrorSummary, WarningSummary, ItemType)
    End Function

    ''' <summary>
    ''' Arguments are passed positionally. Many are same-typed arrays, for example PMMArea and
    ''' PMMRatio are both Double, so the compiler would not catch a swapped pair here.
    ''' </summary>
    Private Function GetSummaryResultsColumn(Name As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef MyOption() As Integer, ByRef Location() As Double, ByRef PMMCombo() As String, ByRef PMMArea() As Double, ByRef PMMRatio() As Double, ByRef VMajorCombo() As String, ByRef AVMajor() As Double, ByRef VMinorCombo() As String, ByRef AVMinor() As Double, ByRef ErrorSummary() As String, ByRef WarningSummary() As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cDesignConcrete.GetSummaryResultsColumn
        GetSummaryResultsColumn = ObjInner.GetSummaryResultsColumn(Name, NumberItems, FrameName, MyOption, Location, PMMCombo, PMMArea, PMMRatio, VMajorCombo, AVMajor, VMinorCombo, AVMinor, ErrorSummary, WarningSummary, ItemType)
    End Function

    ''' <summary>
    ''' Like the beam and column summaries, the joint summary relays every ByRef array and ItemType
    ''' straight to the inner call and returns its status.
    ''' </summary>
    Private Function GetSummaryResultsJoint(Name As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef LCJSRatioMajor() As String, ByRef JSRatioMajor() As Double, ByRef LCJSRatioMinor() As String, ByRef JSRatioMinor() As Double, ByRef LCBCCRatioMajor() As String, ByRef BCCRatioMajor() As Double, ByRef LCBCCRatioMinor() As String, ByRef BCCRatioMinor() As Double, ByRef ErrorSummary() As String, ByRef WarningSummary() As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cDesignConcrete.GetSummaryResultsJoint
        GetSummaryResultsJoint = ObjInner.GetSummaryResultsJoint(Name, NumberItems, FrameName, LCJSRatioMajor, JSRatioMajor, LCJSRatioMinor, JSRatioMinor, LCBCCRatioMajor, BCCRatioMajor, LCBCCRatioMinor, BCCRatioMinor, ErrorSummary, WarningSummary, ItemType)
    End Function

    Private Function SetCode(CodeName As String) As Integer Implements cDesignConcrete.SetCode
        SetCode = ObjInner.SetCode(CodeName)
    End Function

    Private Function SetComboStrength(Name As String, Selected As Boolean) As Integer Implements cDesignConcrete.SetComboStrength
        ' This is the only version-gated method in the class, with zeros as its first three
        ' thresholds and 1.031 as the last two. A True check returns -99 before the inner
        ' SetComboStrength runs, so no combo selection changes.
        If CheckVersionMethod(0, 0, 0, 1.031, 1.031) Then Return -99
        SetComboStrength = ObjInner.SetComboStrength(Name, Selected)
    End Function

    Private Function SetDesignSection(Name As String, PropName As String, LastAnalysis As Boolean, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cDesignConcrete.SetDesignSection
        SetDesignSection = ObjInner.SetDesignSection(Name, PropName, LastAnalysis, ItemType)
    End Function

    Private Function StartDesign() As Integer Implements cDesignConcrete.StartDesign
        StartDesign = ObjInner.StartDesign()
    End Function

    Private ReadOnly Property CSA_A23_3_04 As cDCoCSA_A23_3_04 Implements cDesignConcrete.CSA_A23_3_04
        Get
            If m_CSA_A23_3_04 Is Nothing Then m_CSA_A23_3_04 = New wDCoCSA_A23_3_04(SafeProp(Function(t) t.CSA_A23_3_04), OAPIVersionNumberGUI)
            Return m_CSA_A23_3_04
        End Get
    End Property
    Private m_CSA_A23_3_04 As wDCoCSA_A23_3_04

    Private ReadOnly Property CSA_A23_3_14 As cDCoCSA_A23_3_14 Implements cDesignConcrete.CSA_A23_3_14
        Get
            ' CSA_A23_3_14 and CSA_A23_3_19 pass identical thresholds, 1.02 in the first three
            ' positions and 0 in the last two.
            If CheckVersionProperty(1.02, 1.02, 1.02, 0, 0) Then Return Nothing
            If m_CSA_A23_3_14 Is Nothing Then m_CSA_A23_3_14 = New wDCoCSA_A23_3_14(SafeProp(Function(t) t.CSA_A23_3_14), OAPIVersionNumberGUI)
            Return m_CSA_A23_3_14
        End Get
    End Property
    Private m_CSA_A23_3_14 As wDCoCSA_A23_3_14

    Private ReadOnly Property CSA_A23_3_19 As cDCoCSA_A23_3_19 Implements cDesignConcrete.CSA_A23_3_19
        Get
            If CheckVersionProperty(1.02, 1.02, 1.02, 0, 0) Then Return Nothing
            If m_CSA_A23_3_19 Is Nothing Then m_CSA_A23_3_19 = New wDCoCSA_A23_3_19(SafeProp(Function(t) t.CSA_A23_3_19), OAPIVersionNumberGUI)
            Return m_CSA_A23_3_19
        End Get
    End Property
    Private m_CSA_A23_3_19 As wDCoCSA_A23_3_19

    Private ReadOnly Property ACI318_11 As cDCoACI318_11 Implements cDesignConcrete.ACI318_11
        Get
            If m_ACI318_11 Is Nothing Then m_ACI318_11 = New wDCoACI318_11(SafeProp(Function(t) t.ACI318_11), OAPIVersionNumberGUI)
            Return m_ACI318_11
        End Get
    End Property
    Private m_ACI318_11 As wDCoACI318_11

    Private ReadOnly Property ACI350_20 As cDCoACI350_20 Implements cDesignConcrete.ACI350_20
        Get
            ' A blocked read returns Nothing rather than a wrapper, so callers of ACI350_20 must
            ' handle Nothing. The field is only assigned once the check has let the read through.
            If CheckVersionProperty(1.028, 1.028, 1.028, 0, 0) Then Return Nothing
            If m_ACI350_20 Is Nothing Then m_ACI350_20 = New wDCoACI350_20(SafeProp(Function(t) t.ACI350_20), OAPIVersionNumberGUI)
            Return m_ACI350_20
        End Get
    End Property
    Private m_ACI350_20 As wDCoACI350_20


    ''' <summary>
    ''' Forwarded with no version gate here, in contrast to wDesignConcreteShell.DeleteResults,
    ''' which calls CheckVersionMethod first.
    ''' </summary>
    Private Function DeleteResults() As Integer Implements cDesignConcrete.DeleteResults
        DeleteResults = ObjInner.DeleteResults()
    End Function

    Private Function GetComboAutoGenerate(ByRef AutoGenerate As Boolean) As Integer Implements cDesignConcrete.GetComboAutoGenerate
        GetComboAutoGenerate = ObjInner.GetComboAutoGenerate(AutoGenerate)
    End Function

    Private Function GetComboStrength(ByRef NumberItems As Integer, ByRef MyName() As String) As Integer Implements cDesignConcrete.GetComboStrength
        GetComboStrength = ObjInner.GetComboStrength(NumberItems, MyName)
    End Function

    Private Function ResetOverwrites() As Integer Implements cDesignConcrete.ResetOverwrites
        ResetOverwrites = ObjInner.ResetOverwrites()
    End Function

    Private Function SetComboAutoGenerate(AutoGenerate As Boolean) As Integer Implements cDesignConcrete.SetComboAutoGenerate
        SetComboAutoGenerate = ObjInner.SetComboAutoGenerate(AutoGenerate)
    End Function

    ''' <summary>
    ''' NumberItems, N1, N2 and MyName are all ByRef and are filled by the inner call; this wrapper
    ''' adds no checks on them.
    ''' </summary>
    Private Function VerifyPassed(ByRef NumberItems As Integer, ByRef N1 As Integer, ByRef N2 As Integer, ByRef MyName() As String) As Integer Implements cDesignConcrete.VerifyPassed
        VerifyPassed = ObjInner.VerifyPassed(NumberItems, N1, N2, MyName)
    End Function

    Private Function VerifySections(ByRef NumberItems As Integer, ByRef MyName() As String) As Integer Implements cDesignConcrete.VerifySections
        VerifySections = ObjInner.VerifySections(NumberItems, MyName)
    End Function
    Private ReadOnly Property AASHTO_Concrete_07 As cDCoAASHTO_07 Implements cDesignConcrete.AASHTO_Concrete_07
        Get
            ' The three AASHTO properties are ungated and each caches its own wrapper field, so
            ' reading one never builds the others.
            If m_AASHTO_Concrete_07 Is Nothing Then m_AASHTO_Concrete_07 = New wDCoAASHTO_07(SafeProp(Function(t) t.AASHTO_Concrete_07), OAPIVersionNumberGUI)
            Return m_AASHTO_Concrete_07
        End Get
    End Property
    Private m_AASHTO_Concrete_07 As wDCoAASHTO_07

    Private ReadOnly Property AASHTO_Concrete_12 As cDCoAASHTO_12 Implements cDesignConcrete.AASHTO_Concrete_12
        Get
            If m_AASHTO_Concrete_12 Is Nothing Then m_AASHTO_Concrete_12 = New wDCoAASHTO_12(SafeProp(Function(t) t.AASHTO_Concrete_12), OAPIVersionNumberGUI)
            Return m_AASHTO_Concrete_12
        End Get
    End Property
    Private m_AASHTO_Concrete_12 As wDCoAASHTO_12

    Private ReadOnly Property AASHTO_Concrete_14 As cDCoAASHTO_14 Implements cDesignConcrete.AASHTO_Concrete_14
        Get
            If m_AASHTO_Concrete_14 Is Nothing Then m_AASHTO_Concrete_14 = New wDCoAASHTO_14(SafeProp(Function(t) t.AASHTO_Concrete_14), OAPIVersionNumberGUI)
            Return m_AASHTO_Concrete_14
        End Get
    End Property
    Private m_AASHTO_Concrete_14 As wDCoAASHTO_14

    Private ReadOnly Property Indian_IRC_112_2020 As cDCoIndian_IRC_112_2020 Implements cDesignConcrete.Indian_IRC_112_2020
        Get
            ' Unlike the other gated properties, the second threshold here is 0, while the first
            ' and third are 1.016.
            If CheckVersionProperty(1.016, 0, 1.016, 0, 0) Then Return Nothing
            If m_Indian_IRC_112_2020 Is Nothing Then m_Indian_IRC_112_2020 = New wDCoIndian_IRC_112_2020(SafeProp(Function(t) t.Indian_IRC_112_2020), OAPIVersionNumberGUI)
            Return m_Indian_IRC_112_2020
        End Get
    End Property
    Private m_Indian_IRC_112_2020 As wDCoIndian_IRC_112_2020

    ''' <summary>
    ''' Both arguments go to the cWrapper base. The lazily created child wrappers are later given
    ''' OAPIVersionNumberGUI rather than this version parameter.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class
