''' <summary>
''' Passes each cDesignSteel call on to the program's steel design; each code property hands out
''' the wrapper of its code, built on first read.
''' </summary>
Friend Class wDesignSteel
    Inherits cWrapper(Of cDesignSteel)
    Implements cDesignSteel

    ''' <summary>
    ''' Only forwards objInner and version to cWrapper. The code wrappers built by the properties
    ''' below receive OAPIVersionNumberGUI, not this version argument.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

    ''' <summary>
    ''' Cache for the AISC360_05_IBC2006 wrapper. It stays Nothing until the property's first read
    ''' and nothing in this class resets it, so every later read returns that same instance.
    ''' </summary>
    Private m_AISC360_05_IBC2006 As wDStAISC360_05_IBC2006
    ''' <summary>
    ''' Private like every member of this class, so callers reach it only through cDesignSteel, and
    ''' they receive the wrapper typed as the interface.
    ''' </summary>
    Private ReadOnly Property AISC360_05_IBC2006() As cDStAISC360_05_IBC2006 Implements cDesignSteel.AISC360_05_IBC2006
        Get
            ' On the first read the field is Nothing, so a new wrapper is built around what
            ' SafeProp returns for the lambda, which selects the inner object's
            ' AISC360_05_IBC2006. On a second read the test fails and SafeProp is not called
            ' again.
            If m_AISC360_05_IBC2006 Is Nothing Then m_AISC360_05_IBC2006 = New wDStAISC360_05_IBC2006(SafeProp(Function(t As cDesignSteel) t.AISC360_05_IBC2006), OAPIVersionNumberGUI)
            Return m_AISC360_05_IBC2006
        End Get
    End Property

    ''' <summary>
    ''' Holds the Canadian_S16_09 wrapper once it has been built; it is Nothing before that.
    ''' </summary>
    Private m_Canadian_S16_09 As wDStCanadian_S16_09
    Private ReadOnly Property Canadian_S16_09() As cDStCanadian_S16_09 Implements cDesignSteel.Canadian_S16_09
        Get
            ' Trace of two reads: the first finds m_Canadian_S16_09 Nothing, builds the wrapper
            ' and stores it; the second returns the stored object, so both callers hold the same
            ' reference.
            If m_Canadian_S16_09 Is Nothing Then m_Canadian_S16_09 = New wDStCanadian_S16_09(SafeProp(Function(t As cDesignSteel) t.Canadian_S16_09), OAPIVersionNumberGUI)
            Return m_Canadian_S16_09
        End Get
    End Property

    ''' <summary>
    ''' Forwarded with no arguments. The cached code wrappers in this class are left untouched, so
    ''' any already built stay in use afterwards.
    ''' </summary>
    Private Function DeleteResults() As Integer Implements cDesignSteel.DeleteResults
        Return ObjInner.DeleteResults()
    End Function

    ''' <summary>
    ''' Per-code cache field, filled on demand by the property below.
    ''' </summary>
    Private m_Eurocode_3_2005 As wDStEurocode_3_2005
    Private ReadOnly Property Eurocode_3_2005() As cDStEurocode_3_2005 Implements cDesignSteel.Eurocode_3_2005
        Get
            ' The lambda's parameter t is the inner cDesignSteel, and it reads that object's
            ' Eurocode_3_2005 property. The result is wrapped with the GUI version number and
            ' kept.
            If m_Eurocode_3_2005 Is Nothing Then m_Eurocode_3_2005 = New wDStEurocode_3_2005(SafeProp(Function(t As cDesignSteel) t.Eurocode_3_2005), OAPIVersionNumberGUI)
            Return m_Eurocode_3_2005
        End Get
    End Property

    ''' <summary>
    ''' CodeName is ByRef, so the inner call's value reaches the caller. Reading it has no effect on
    ''' which code property wrappers exist here; each property builds its own wrapper whatever code
    ''' is current.
    ''' </summary>
    Private Function GetCode(ByRef CodeName As String) As Integer Implements cDesignSteel.GetCode
        Return ObjInner.GetCode(CodeName)
    End Function

    ''' <summary>
    ''' NumberItems and MyName are both ByRef and filled by one inner call, so the count and the
    ''' names array come from the same call.
    ''' </summary>
    Private Function GetComboDeflection(ByRef NumberItems As Integer, ByRef MyName() As String) As Integer Implements cDesignSteel.GetComboDeflection
        Return ObjInner.GetComboDeflection(NumberItems, MyName)
    End Function

    ''' <summary>
    ''' Same count-plus-array pass-through as GetComboDeflection, for the strength list.
    ''' </summary>
    Private Function GetComboStrength(ByRef NumberItems As Integer, ByRef MyName() As String) As Integer Implements cDesignSteel.GetComboStrength
        Return ObjInner.GetComboStrength(NumberItems, MyName)
    End Function

    ''' <summary>
    ''' Name is an input and PropName an output; the string the inner call assigns is what the
    ''' caller reads.
    ''' </summary>
    Private Function GetDesignSection(ByVal Name As String, ByRef PropName As String) As Integer Implements cDesignSteel.GetDesignSection
        Return ObjInner.GetDesignSection(Name, PropName)
    End Function

    Private Function GetGroup(ByRef NumberItems As Integer, ByRef MyName() As String) As Integer Implements cDesignSteel.GetGroup
        Return ObjInner.GetGroup(NumberItems, MyName)
    End Function

    ''' <summary>
    ''' Unlike most members here it returns Boolean rather than an Integer status, and that value is
    ''' passed back unchanged.
    ''' </summary>
    Private Function GetResultsAvailable() As Boolean Implements cDesignSteel.GetResultsAvailable
        Return ObjInner.GetResultsAvailable()
    End Function

    ''' <summary>
    ''' Eight parallel ByRef arrays plus the count are filled by the single inner call. ItemType is
    ''' forwarded so the inner object decides how Name is read.
    ''' </summary>
    Private Function GetSummaryResults(ByVal Name As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef Ratio() As Double, ByRef RatioType() As Integer, ByRef Location() As Double, ByRef ComboName() As String, ByRef ErrorSummary() As String, ByRef WarningSummary() As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDesignSteel.GetSummaryResults
        Return ObjInner.GetSummaryResults(Name, NumberItems, FrameName, Ratio, RatioType, Location, ComboName, ErrorSummary, WarningSummary, ItemType)
    End Function

    ''' <summary>
    ''' Here Active is ByRef and comes back from the inner call. In SetTargetDispl the same name is
    ''' an Optional ByVal input defaulting to True.
    ''' </summary>
    Private Function GetTargetDispl(ByRef NumberItems As Integer, ByRef LoadCase() As String, ByRef Point() As String, ByRef Displ() As Double, ByRef Active As Boolean) As Integer Implements cDesignSteel.GetTargetDispl
        Return ObjInner.GetTargetDispl(NumberItems, LoadCase, Point, Displ, Active)
    End Function

    ''' <summary>
    ''' ModalCase is a single ByRef string, not an array, while Mode and Period are arrays returned
    ''' alongside NumberItems.
    ''' </summary>
    Private Function GetTargetPeriod(ByRef NumberItems As Integer, ByRef ModalCase As String, ByRef Mode() As Integer, ByRef Period() As Double, ByRef Active As Boolean) As Integer Implements cDesignSteel.GetTargetPeriod
        Return ObjInner.GetTargetPeriod(NumberItems, ModalCase, Mode, Period, Active)
    End Function

    ''' <summary>
    ''' Forwarded as is, with no argument and no change to local state.
    ''' </summary>
    Private Function ResetOverwrites() As Integer Implements cDesignSteel.ResetOverwrites
        Return ObjInner.ResetOverwrites()
    End Function

    ''' <summary>
    ''' Name and ItemType go through in order; omitting ItemType through the interface uses the
    ''' interface's default.
    ''' </summary>
    Private Function SetAutoSelectNull(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDesignSteel.SetAutoSelectNull
        Return ObjInner.SetAutoSelectNull(Name, ItemType)
    End Function

    ''' <summary>
    ''' CodeName is ByVal here. Changing the code does not clear the property caches, so a wrapper
    ''' built earlier for another code is still the one returned later.
    ''' </summary>
    Private Function SetCode(ByVal CodeName As String) As Integer Implements cDesignSteel.SetCode
        Return ObjInner.SetCode(CodeName)
    End Function

    ''' <summary>
    ''' Selected is forwarded as given, so the same call serves both to add and to remove Name.
    ''' </summary>
    Private Function SetComboDeflection(ByVal Name As String, ByVal Selected As Boolean) As Integer Implements cDesignSteel.SetComboDeflection
        Return ObjInner.SetComboDeflection(Name, Selected)
    End Function

    ''' <summary>
    ''' Mirrors SetComboDeflection for the strength list.
    ''' </summary>
    Private Function SetComboStrength(ByVal Name As String, ByVal Selected As Boolean) As Integer Implements cDesignSteel.SetComboStrength
        Return ObjInner.SetComboStrength(Name, Selected)
    End Function

    ''' <summary>
    ''' Four inputs are forwarded in declared order, including the LastAnalysis flag and the
    ''' optional ItemType.
    ''' </summary>
    Private Function SetDesignSection(ByVal Name As String, ByVal PropName As String, ByVal LastAnalysis As Boolean, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDesignSteel.SetDesignSection
        Return ObjInner.SetDesignSection(Name, PropName, LastAnalysis, ItemType)
    End Function

    ''' <summary>
    ''' Passes Name and the Selected flag unchanged.
    ''' </summary>
    Private Function SetGroup(ByVal Name As String, ByVal Selected As Boolean) As Integer Implements cDesignSteel.SetGroup
        Return ObjInner.SetGroup(Name, Selected)
    End Function

    ''' <summary>
    ''' NumberItems is ByVal while the arrays are ByRef. Nothing here compares NumberItems with the
    ''' array lengths; the values go to the inner call unchanged.
    ''' </summary>
    Private Function SetTargetDispl(ByVal NumberItems As Integer, ByRef LoadCase() As String, ByRef Point() As String, ByRef Displ() As Double, Optional ByVal Active As Boolean = True) As Integer Implements cDesignSteel.SetTargetDispl
        Return ObjInner.SetTargetDispl(NumberItems, LoadCase, Point, Displ, Active)
    End Function

    ''' <summary>
    ''' ModalCase is ByVal here, unlike its ByRef form in GetTargetPeriod. Active defaults to True
    ''' when omitted through the interface.
    ''' </summary>
    Private Function SetTargetPeriod(ByVal NumberItems As Integer, ByVal ModalCase As String, ByRef Mode() As Integer, ByRef Period() As Double, Optional ByVal Active As Boolean = True) As Integer Implements cDesignSteel.SetTargetPeriod
        Return ObjInner.SetTargetPeriod(NumberItems, ModalCase, Mode, Period, Active)
    End Function

    ''' <summary>
    ''' This class enforces no order of calls such as SetCode or combo selection before StartDesign;
    ''' the call is forwarded directly.
    ''' </summary>
    Private Function StartDesign() As Integer Implements cDesignSteel.StartDesign
        Return ObjInner.StartDesign()
    End Function

    ''' <summary>
    ''' N1 and N2 are ByRef integers returned with the count and names; they are forwarded under
    ''' those names as they stand.
    ''' </summary>
    Private Function VerifyPassed(ByRef NumberItems As Integer, ByRef N1 As Integer, ByRef N2 As Integer, ByRef MyName() As String) As Integer Implements cDesignSteel.VerifyPassed
        Return ObjInner.VerifyPassed(NumberItems, N1, N2, MyName)
    End Function

    ''' <summary>
    ''' Count and names come back together from the one inner call.
    ''' </summary>
    Private Function VerifySections(ByRef NumberItems As Integer, ByRef MyName() As String) As Integer Implements cDesignSteel.VerifySections
        Return ObjInner.VerifySections(NumberItems, MyName)
    End Function

    ''' <summary>
    ''' Cache for SP16_13330_2011, filled by the first read below.
    ''' </summary>
    Private m_SP16_13330_2011 As wDStSP16_13330_2011
    Private ReadOnly Property SP16_13330_2011() As cDStSP16_13330_2011 Implements cDesignSteel.SP16_13330_2011
        Get
            ' Built at most once for this wDesignSteel instance, because the assignment runs only
            ' while the field is Nothing.
            If m_SP16_13330_2011 Is Nothing Then m_SP16_13330_2011 = New wDStSP16_13330_2011(SafeProp(Function(t As cDesignSteel) t.SP16_13330_2011), OAPIVersionNumberGUI)
            Return m_SP16_13330_2011
        End Get
    End Property

    ''' <summary>
    ''' Cache field paired with the Canadian_S16_14 property.
    ''' </summary>
    Private m_Canadian_S16_14 As wDStCanadian_S16_14
    Private ReadOnly Property Canadian_S16_14() As cDStCanadian_S16_14 Implements cDesignSteel.Canadian_S16_14
        Get
            ' Same lazy pattern: SafeProp gets the inner Canadian_S16_14 selector, and the result
            ' is wrapped with OAPIVersionNumberGUI.
            If m_Canadian_S16_14 Is Nothing Then m_Canadian_S16_14 = New wDStCanadian_S16_14(SafeProp(Function(t As cDesignSteel) t.Canadian_S16_14), OAPIVersionNumberGUI)
            Return m_Canadian_S16_14
        End Get
    End Property

    ''' <summary>
    ''' Canadian_S16_19 wrapper cache; empty until first read.
    ''' </summary>
    Private m_Canadian_S16_19 As wDStCanadian_S16_19
    Private ReadOnly Property Canadian_S16_19() As cDStCanadian_S16_19 Implements cDesignSteel.Canadian_S16_19
        Get
            ' The first read stores the new wrapper; later reads skip construction and return it.
            If m_Canadian_S16_19 Is Nothing Then m_Canadian_S16_19 = New wDStCanadian_S16_19(SafeProp(Function(t As cDesignSteel) t.Canadian_S16_19), OAPIVersionNumberGUI)
            Return m_Canadian_S16_19
        End Get
    End Property

    ''' <summary>
    ''' Cache for the AISC360_10 wrapper.
    ''' </summary>
    Private m_AISC360_10 As wDStAISC360_10
    Private ReadOnly Property AISC360_10() As cDStAISC360_10 Implements cDesignSteel.AISC360_10
        Get
            ' Reading AISC360_10 twice calls SafeProp only once; the second read returns the
            ' instance stored by the first.
            If m_AISC360_10 Is Nothing Then m_AISC360_10 = New wDStAISC360_10(SafeProp(Function(t As cDesignSteel) t.AISC360_10), OAPIVersionNumberGUI)
            Return m_AISC360_10
        End Get
    End Property

    ''' <summary>
    ''' Holds the AISC360_16 wrapper after its first construction.
    ''' </summary>
    Private m_AISC360_16 As wDStAISC360_16
    Private ReadOnly Property AISC360_16() As cDStAISC360_16 Implements cDesignSteel.AISC360_16
        Get
            ' The lambda selects AISC360_16 on the inner object; the wrapper is created once and
            ' reused.
            If m_AISC360_16 Is Nothing Then m_AISC360_16 = New wDStAISC360_16(SafeProp(Function(t As cDesignSteel) t.AISC360_16), OAPIVersionNumberGUI)
            Return m_AISC360_16
        End Get
    End Property

    ''' <summary>
    ''' EN1993_1_1_2005 cache field.
    ''' </summary>
    Private m_EN1993_1_1_2005 As wDStEN1993_1_1_2005
    Private ReadOnly Property EN1993_1_1_2005() As cDStEN1993_1_1_2005 Implements cDesignSteel.EN1993_1_1_2005
        Get
            ' Constructed on the first read only, with the GUI version number, not the
            ' constructor's version argument.
            If m_EN1993_1_1_2005 Is Nothing Then m_EN1993_1_1_2005 = New wDStEN1993_1_1_2005(SafeProp(Function(t As cDesignSteel) t.EN1993_1_1_2005), OAPIVersionNumberGUI)
            Return m_EN1993_1_1_2005
        End Get
    End Property

    ''' <summary>
    ''' Cache for the AISC360_22 wrapper.
    ''' </summary>
    Private m_AISC360_22 As wDStAISC360_22
    Private ReadOnly Property AISC360_22() As cDStAISC360_22 Implements cDesignSteel.AISC360_22
        Get
            ' Lazily built like the other code properties; the field remains set for the life of
            ' this object.
            If m_AISC360_22 Is Nothing Then m_AISC360_22 = New wDStAISC360_22(SafeProp(Function(t As cDesignSteel) t.AISC360_22), OAPIVersionNumberGUI)
            Return m_AISC360_22
        End Get
    End Property

    ''' <summary>
    ''' Cache for AISC_ASD89.
    ''' </summary>
    Private m_AISC_ASD89 As wDStAISC_ASD89
    Private ReadOnly Property AISC_ASD89() As cDStAISC_ASD89 Implements cDesignSteel.AISC_ASD89
        Get
            ' The first read builds and stores the wrapper; later reads return the stored one.
            If m_AISC_ASD89 Is Nothing Then m_AISC_ASD89 = New wDStAISC_ASD89(SafeProp(Function(t As cDesignSteel) t.AISC_ASD89), OAPIVersionNumberGUI)
            Return m_AISC_ASD89
        End Get
    End Property

    ''' <summary>
    ''' AutoGenerate is ByRef and receives the inner call's value.
    ''' </summary>
    Private Function GetComboAutoGenerate(ByRef AutoGenerate As Boolean) As Integer Implements cDesignSteel.GetComboAutoGenerate
        Return ObjInner.GetComboAutoGenerate(AutoGenerate)
    End Function

    ''' <summary>
    ''' Table and Field are forwarded untouched; this wrapper does not check them. Text rows come
    ''' back with FrameName and NumberItems from one call.
    ''' </summary>
    Private Function GetDetailResultsText(ByVal Name As String, ByVal ItemType As eItemType, ByVal Table As Integer, ByVal Field As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef Text() As String) As Integer Implements cDesignSteel.GetDetailResultsText
        Return ObjInner.GetDetailResultsText(Name, ItemType, Table, Field, NumberItems, FrameName, Text)
    End Function

    ''' <summary>
    ''' Numeric counterpart of GetDetailResultsText, with the same inputs and Value filled in place
    ''' of Text.
    ''' </summary>
    Private Function GetDetailResultsValue(ByVal Name As String, ByVal ItemType As eItemType, ByVal Table As Integer, ByVal Field As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef Value() As Double) As Integer Implements cDesignSteel.GetDetailResultsValue
        Return ObjInner.GetDetailResultsValue(Name, ItemType, Table, Field, NumberItems, FrameName, Value)
    End Function

    ''' <summary>
    ''' Forwards the flag directly; the local caches are unaffected.
    ''' </summary>
    Private Function SetComboAutoGenerate(ByVal AutoGenerate As Boolean) As Integer Implements cDesignSteel.SetComboAutoGenerate
        Return ObjInner.SetComboAutoGenerate(AutoGenerate)
    End Function

    ''' <summary>
    ''' Cache for EN1993_1_1_2022, filled on demand.
    ''' </summary>
    Private m_EN1993_1_1_2022 As wDStEN1993_1_1_2022
    Private ReadOnly Property EN1993_1_1_2022() As cDStEN1993_1_1_2022 Implements cDesignSteel.EN1993_1_1_2022
        Get
            ' Builds the wrapper only when the field is Nothing, so the same object is returned
            ' thereafter.
            If m_EN1993_1_1_2022 Is Nothing Then m_EN1993_1_1_2022 = New wDStEN1993_1_1_2022(SafeProp(Function(t As cDesignSteel) t.EN1993_1_1_2022), OAPIVersionNumberGUI)
            Return m_EN1993_1_1_2022
        End Get
    End Property

    ''' <summary>
    ''' Cache for the SP16_13330_2017 wrapper.
    ''' </summary>
    Private m_SP16_13330_2017 As wDStSP16_13330_2017
    Private ReadOnly Property SP16_13330_2017() As cDStSP16_13330_2017 Implements cDesignSteel.SP16_13330_2017
        Get
            ' This is the last lazy code property; it follows the same one-time construction as
            ' the others.
            If m_SP16_13330_2017 Is Nothing Then m_SP16_13330_2017 = New wDStSP16_13330_2017(SafeProp(Function(t As cDesignSteel) t.SP16_13330_2017), OAPIVersionNumberGUI)
            Return m_SP16_13330_2017
        End Get
    End Property
End Class

''' <summary>
''' Passes each call on to the program's cDStAISC360_05_IBC2006 unchanged.
''' </summary>
Friend Class wDStAISC360_05_IBC2006
    Inherits cWrapper(Of cDStAISC360_05_IBC2006)
    Implements cDStAISC360_05_IBC2006

    ''' <summary>
    ''' Receives the object SafeProp produced in wDesignSteel and the GUI version, and hands both to
    ''' cWrapper.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

    ''' <summary>
    ''' Value and ProgDet are ByRef outputs filled together by the inner call. Item is forwarded
    ''' with no range check here.
    ''' </summary>
    Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDStAISC360_05_IBC2006.GetOverwrite
        Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function

    ''' <summary>
    ''' Item in, Value out, unchanged in transit.
    ''' </summary>
    Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDStAISC360_05_IBC2006.GetPreference
        Return ObjInner.GetPreference(Item, Value)
    End Function

    ''' <summary>
    ''' Reaches the caller only through the interface, so an omitted ItemType takes the interface's
    ''' declared default.
    ''' </summary>
    Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDStAISC360_05_IBC2006.SetOverwrite
        Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function

    ''' <summary>
    ''' Item and Value go through as given; any rejection appears only in the returned Integer.
    ''' </summary>
    Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDStAISC360_05_IBC2006.SetPreference
        Return ObjInner.SetPreference(Item, Value)
    End Function
End Class

''' <summary>
''' Passes each call on to the program's cDStCanadian_S16_09 unchanged.
''' </summary>
Friend Class wDStCanadian_S16_09
    Inherits cWrapper(Of cDStCanadian_S16_09)
    Implements cDStCanadian_S16_09

    ''' <summary>
    ''' Forwards its two arguments to cWrapper; it holds no state of its own.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

    ''' <summary>
    ''' Passes the ByRef Value and ProgDet through, so the caller sees the inner call's results.
    ''' </summary>
    Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDStCanadian_S16_09.GetOverwrite
        Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function

    Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDStCanadian_S16_09.GetPreference
        Return ObjInner.GetPreference(Item, Value)
    End Function

    ''' <summary>
    ''' Name, Item, Value and ItemType go through in declared order.
    ''' </summary>
    Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDStCanadian_S16_09.SetOverwrite
        Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function

    Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDStCanadian_S16_09.SetPreference
        Return ObjInner.SetPreference(Item, Value)
    End Function
End Class

''' <summary>
''' Passes each call on to the program's cDStEurocode_3_2005 unchanged.
''' </summary>
Friend Class wDStEurocode_3_2005
    Inherits cWrapper(Of cDStEurocode_3_2005)
    Implements cDStEurocode_3_2005

    ''' <summary>
    ''' Same base-only construction as the other per-code wrappers.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

    ''' <summary>
    ''' Item selects which overwrite is read; it is passed unchecked.
    ''' </summary>
    Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDStEurocode_3_2005.GetOverwrite
        Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function

    Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDStEurocode_3_2005.GetPreference
        Return ObjInner.GetPreference(Item, Value)
    End Function

    Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDStEurocode_3_2005.SetOverwrite
        Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function

    Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDStEurocode_3_2005.SetPreference
        Return ObjInner.SetPreference(Item, Value)
    End Function
End Class

''' <summary>
''' Passes each call on to the program's cDStCanadian_S16_14 unchanged.
''' </summary>
Friend Class wDStCanadian_S16_14
    Inherits cWrapper(Of cDStCanadian_S16_14)
    Implements cDStCanadian_S16_14

    ''' <summary>
    ''' Only calls the cWrapper constructor.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

    Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDStCanadian_S16_14.GetOverwrite
        Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function

    Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDStCanadian_S16_14.GetPreference
        Return ObjInner.GetPreference(Item, Value)
    End Function

    ''' <summary>
    ''' Value is ByVal here, unlike in GetOverwrite, so nothing flows back except the status.
    ''' </summary>
    Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDStCanadian_S16_14.SetOverwrite
        Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function

    Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDStCanadian_S16_14.SetPreference
        Return ObjInner.SetPreference(Item, Value)
    End Function
End Class

''' <summary>
''' Passes each call on to the program's cDStCanadian_S16_19 unchanged.
''' </summary>
Friend Class wDStCanadian_S16_19
    Inherits cWrapper(Of cDStCanadian_S16_19)
    Implements cDStCanadian_S16_19

    ''' <summary>
    ''' Hands objInner and version to the base class.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

    Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDStCanadian_S16_19.GetOverwrite
        Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function

    Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDStCanadian_S16_19.GetPreference
        Return ObjInner.GetPreference(Item, Value)
    End Function

    ''' <summary>
    ''' Forwards to the inner SetOverwrite with the caller's ItemType, or the interface default when
    ''' it is omitted.
    ''' </summary>
    Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDStCanadian_S16_19.SetOverwrite
        Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function

    Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDStCanadian_S16_19.SetPreference
        Return ObjInner.SetPreference(Item, Value)
    End Function
End Class

''' <summary>
''' Passes each call on to the program's cDStAISC360_10 unchanged.
''' </summary>
Friend Class wDStAISC360_10
    Inherits cWrapper(Of cDStAISC360_10)
    Implements cDStAISC360_10

    ''' <summary>
    ''' Base construction only; nothing else is initialised.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

    ''' <summary>
    ''' Both outputs come from one inner call.
    ''' </summary>
    Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDStAISC360_10.GetOverwrite
        Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function

    Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDStAISC360_10.GetPreference
        Return ObjInner.GetPreference(Item, Value)
    End Function

    Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDStAISC360_10.SetOverwrite
        Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function

    Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDStAISC360_10.SetPreference
        Return ObjInner.SetPreference(Item, Value)
    End Function
End Class

''' <summary>
''' Passes each call on to the program's cDStAISC360_16 unchanged.
''' </summary>
Friend Class wDStAISC360_16
    Inherits cWrapper(Of cDStAISC360_16)
    Implements cDStAISC360_16

    ''' <summary>
    ''' Delegates construction to cWrapper.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

    Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDStAISC360_16.GetOverwrite
        Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function

    Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDStAISC360_16.GetPreference
        Return ObjInner.GetPreference(Item, Value)
    End Function

    ''' <summary>
    ''' Status is returned without inspection.
    ''' </summary>
    Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDStAISC360_16.SetOverwrite
        Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function

    Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDStAISC360_16.SetPreference
        Return ObjInner.SetPreference(Item, Value)
    End Function
End Class

''' <summary>
''' Passes each call on to the program's cDStEN1993_1_1_2005 unchanged.
''' </summary>
Friend Class wDStEN1993_1_1_2005
    Inherits cWrapper(Of cDStEN1993_1_1_2005)
    Implements cDStEN1993_1_1_2005

    ''' <summary>
    ''' Forwards both arguments to the base constructor.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

    Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDStEN1993_1_1_2005.GetOverwrite
        Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function

    Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDStEN1993_1_1_2005.GetPreference
        Return ObjInner.GetPreference(Item, Value)
    End Function

    ''' <summary>
    ''' Argument order matches the interface signature exactly.
    ''' </summary>
    Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDStEN1993_1_1_2005.SetOverwrite
        Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function

    Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDStEN1993_1_1_2005.SetPreference
        Return ObjInner.SetPreference(Item, Value)
    End Function
End Class

''' <summary>
''' Passes each call on to the program's cDStAISC360_22 unchanged.
''' </summary>
Friend Class wDStAISC360_22
    Inherits cWrapper(Of cDStAISC360_22)
    Implements cDStAISC360_22

    ''' <summary>
    ''' Only base construction.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

    Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDStAISC360_22.GetOverwrite
        Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function

    Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDStAISC360_22.GetPreference
        Return ObjInner.GetPreference(Item, Value)
    End Function

    ''' <summary>
    ''' Passes the overwrite through; the optional ItemType works as in the other per-code wrappers.
    ''' </summary>
    Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDStAISC360_22.SetOverwrite
        Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function

    Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDStAISC360_22.SetPreference
        Return ObjInner.SetPreference(Item, Value)
    End Function
End Class

''' <summary>
''' Passes each call on to the program's cDStAISC_ASD89 unchanged.
''' </summary>
Friend Class wDStAISC_ASD89
    Inherits cWrapper(Of cDStAISC_ASD89)
    Implements cDStAISC_ASD89

    ''' <summary>
    ''' Last per-code wrapper; constructed the same way as the rest.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

    Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDStAISC_ASD89.GetOverwrite
        Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function

    Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDStAISC_ASD89.GetPreference
        Return ObjInner.GetPreference(Item, Value)
    End Function

    ''' <summary>
    ''' Name, Item, Value and ItemType are forwarded unchanged.
    ''' </summary>
    Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDStAISC_ASD89.SetOverwrite
        Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function

    ''' <summary>
    ''' Closes the same four-method pass-through pattern used by each per-code wrapper in this file.
    ''' </summary>
    Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDStAISC_ASD89.SetPreference
        Return ObjInner.SetPreference(Item, Value)
    End Function
End Class
