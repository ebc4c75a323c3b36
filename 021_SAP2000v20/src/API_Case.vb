''' <summary>
''' Adapts seven analysis-case interfaces (moving load, power spectral density, response spectrum,
''' linear static, multistep linear static, nonlinear static and staged nonlinear static) onto an
''' inner object held by the cWrapper base. Every interface member is a Private implementation that
''' passes its arguments straight to the same-named member of ObjInner and returns that call's
''' Integer result unchanged. Each class gets its inner object through one of two constructors,
''' which pass either an existing object or a channel name to the base, and no class keeps any state
''' of its own. ByRef parameters stay ByRef through the forward, so any values or arrays the inner
''' call writes reach the caller. No argument is checked, converted or counted here.
''' </summary>
Friend Class wCaseMovingLoad
	Inherits cWrapper(Of cCaseMovingLoad)
	Implements cCaseMovingLoad
	
    ''' <summary>
    ''' Passes the supplied object to the base constructor without any work of its own, so whatever
    ''' handling the object gets happens in cWrapper.
    ''' </summary>
    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' This second route into the base takes only a channel name. Both constructors end in
    ''' MyBase.New, and the forwarding members below use ObjInner the same way whichever one built
    ''' the instance.
    ''' </summary>
    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub
	
	''' <summary>
	''' The member is Private and has an Implements clause, so it can be reached only through a
	''' cCaseMovingLoad reference and never through a wCaseMovingLoad variable. InitialCase is
	''' ByRef, so the name the inner call writes comes back to the caller.
	''' </summary>
	Private Function cCaseMovingLoad_GetInitialCase(ByVal Name As String, ByRef InitialCase As String) As Integer Implements cCaseMovingLoad.GetInitialCase
		' There is no Try block, so any exception raised by the inner call reaches the caller
		' unchanged. The Integer status is the only other failure signal.
		Return ObjInner.GetInitialCase(Name, InitialCase)
	End Function
	''' <summary>
	''' LoadNumber goes in by value and selects which load's lanes to read. NumberItems and MyName
	''' come back by reference, and the wrapper does not compare MyName's length with NumberItems or
	''' check LoadNumber against the count from GetLoads.
	''' </summary>
	Private Function cCaseMovingLoad_GetLanesLoaded(ByVal Name As String, ByVal LoadNumber As Integer, ByRef NumberItems As Integer, ByRef MyName() As String) As Integer Implements cCaseMovingLoad.GetLanesLoaded
		Return ObjInner.GetLanesLoaded(Name, LoadNumber, NumberItems, MyName)
	End Function
	''' <summary>
	''' Reads the case's load list as four arrays, VehClass, SF, Min and Max, returned together with
	''' NumberLoads. Callers should size their reads by NumberLoads rather than assume any
	''' particular array length, because this wrapper does not trim or resize the arrays.
	''' </summary>
	Private Function cCaseMovingLoad_GetLoads(ByVal Name As String, ByRef NumberLoads As Integer, ByRef VehClass() As String, ByRef SF() As Double, ByRef Min() As Double, ByRef Max() As Double) As Integer Implements cCaseMovingLoad.GetLoads
		Return ObjInner.GetLoads(Name, NumberLoads, VehClass, SF, Min, Max)
	End Function
	''' <summary>
	''' The multi-lane scale factors come back in SF, with NumberItems as their count. The arrays
	''' are passed through exactly as the inner call leaves them.
	''' </summary>
	Private Function cCaseMovingLoad_GetMultiLaneSF(ByVal Name As String, ByRef NumberItems As Integer, ByRef SF() As Double) As Integer Implements cCaseMovingLoad.GetMultiLaneSF
		Return ObjInner.GetMultiLaneSF(Name, NumberItems, SF)
	End Function
	''' <summary>
	''' Returns three scalar outputs. If the inner call reports failure, the three variables hold
	''' whatever that call left in them, because the wrapper neither resets nor inspects them.
	''' </summary>
	Private Function cCaseMovingLoad_GetDirectionalFactors(ByVal Name As String, ByRef Vertical As Double, ByRef Braking As Double, ByRef Centrifugal As Double) As Integer Implements cCaseMovingLoad.GetDirectionalFactors
		Return ObjInner.GetDirectionalFactors(Name, Vertical, Braking, Centrifugal)
	End Function
	''' <summary>
	''' Takes only the case name. Every other Set member of this interface addresses the case by the
	''' same Name string, so that string has to match exactly across calls.
	''' </summary>
	Private Function cCaseMovingLoad_SetCase(ByVal Name As String) As Integer Implements cCaseMovingLoad.SetCase
		Return ObjInner.SetCase(Name)
	End Function
	''' <summary>
	''' Both strings are passed by value, so this call cannot change the caller's variables. In the
	''' Get counterpart, InitialCase is ByRef instead.
	''' </summary>
	Private Function cCaseMovingLoad_SetInitialCase(ByVal Name As String, ByVal InitialCase As String) As Integer Implements cCaseMovingLoad.SetInitialCase
		Return ObjInner.SetInitialCase(Name, InitialCase)
	End Function
	''' <summary>
	''' NumberItems is passed by value while MyName stays ByRef, matching the inner signature. If
	''' the inner call reassigns MyName, the caller's variable ends up referring to that array.
	''' </summary>
	Private Function cCaseMovingLoad_SetLanesLoaded(ByVal Name As String, ByVal LoadNumber As Integer, ByVal NumberItems As Integer, ByRef MyName() As String) As Integer Implements cCaseMovingLoad.SetLanesLoaded
		Return ObjInner.SetLanesLoaded(Name, LoadNumber, NumberItems, MyName)
	End Function
	''' <summary>
	''' NumberLoads is forwarded exactly as given. If it disagrees with the lengths of VehClass, SF,
	''' Min or Max, only the inner call can notice, because nothing here compares them.
	''' </summary>
	Private Function cCaseMovingLoad_SetLoads(ByVal Name As String, ByVal NumberLoads As Integer, ByRef VehClass() As String, ByRef SF() As Double, ByRef Min() As Double, ByRef Max() As Double) As Integer Implements cCaseMovingLoad.SetLoads
		Return ObjInner.SetLoads(Name, NumberLoads, VehClass, SF, Min, Max)
	End Function
	''' <summary>
	''' Writes the per-lane-count scale factors. NumberItems and the SF array go through untouched,
	''' with no check that they agree.
	''' </summary>
	Private Function cCaseMovingLoad_SetMultiLaneSF(ByVal Name As String, ByVal NumberItems As Integer, ByRef SF() As Double) As Integer Implements cCaseMovingLoad.SetMultiLaneSF
		Return ObjInner.SetMultiLaneSF(Name, NumberItems, SF)
	End Function
	''' <summary>
	''' All three factors are set in one call. To change just one, read the current values with
	''' GetDirectionalFactors and send them back with only that value altered.
	''' </summary>
	Private Function cCaseMovingLoad_SetDirectionalFactors(ByVal Name As String, ByVal Vertical As Double, ByVal Braking As Double, ByVal Centrifugal As Double) As Integer Implements cCaseMovingLoad.SetDirectionalFactors
		Return ObjInner.SetDirectionalFactors(Name, Vertical, Braking, Centrifugal)
	End Function
End Class
''' <summary>
''' Exposes cCasePowerSpectralDensity by forwarding each member to ObjInner. Its damping members
''' come in a constant form with two coefficients and an interpolated form with per-frequency
''' arrays, alongside GetDampType, which returns a single Integer code.
''' </summary>
Friend Class wCasePowerSpectralDensity
    Inherits cWrapper(Of cCasePowerSpectralDensity)
    Implements cCasePowerSpectralDensity
    ''' <summary>
    ''' Passes the object to cWrapper, which supplies the ObjInner used by every member below.
    ''' </summary>
    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' Builds the wrapper from a channel name only. The resolution of that name is left entirely to
    ''' the base class.
    ''' </summary>
    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub
    ''' <summary>
    ''' Returns the mass and stiffness coefficients of the constant damping form as two ByRef
    ''' Doubles, passed through unmodified.
    ''' </summary>
    Private Function cCasePowerSpectralDensity_GetDampConstant(ByVal Name As String, ByRef HysConMassCoeff As Double, ByRef HysConStiffCoeff As Double) As Integer Implements cCasePowerSpectralDensity.GetDampConstant
        Return ObjInner.GetDampConstant(Name, HysConMassCoeff, HysConStiffCoeff)
    End Function
    ''' <summary>
    ''' HysIntFreq, HysIntMassCoeff and HysIntStiffCoeff come back as arrays with HysIntNumFreqs as
    ''' their count. HysIntFreqUnits is an Integer code that the wrapper passes on without
    ''' interpreting.
    ''' </summary>
    Private Function cCasePowerSpectralDensity_GetDampInterpolated(ByVal Name As String, ByRef HysIntFreqUnits As Integer, ByRef HysIntNumFreqs As Integer, ByRef HysIntFreq() As Double, ByRef HysIntMassCoeff() As Double, ByRef HysIntStiffCoeff() As Double) As Integer Implements cCasePowerSpectralDensity.GetDampInterpolated
        Return ObjInner.GetDampInterpolated(Name, HysIntFreqUnits, HysIntNumFreqs, HysIntFreq, HysIntMassCoeff, HysIntStiffCoeff)
    End Function
    ''' <summary>
    ''' DampType is returned as a raw Integer. Mapping that code to the constant or interpolated
    ''' getters is up to the caller, because nothing here chooses between them.
    ''' </summary>
    Private Function cCasePowerSpectralDensity_GetDampType(ByVal Name As String, ByRef DampType As Integer) As Integer Implements cCasePowerSpectralDensity.GetDampType
        Return ObjInner.GetDampType(Name, DampType)
    End Function
    ''' <summary>
    ''' Returns the whole frequency setup in one call: a first and last frequency with an increment
    ''' count, three Boolean switches, a modal case name, and two arrays, FreqModalDev and
    ''' FreqSpecified, each paired with its own count.
    ''' </summary>
    Private Function cCasePowerSpectralDensity_GetFreqData(ByVal Name As String, ByRef FreqFirst As Double, ByRef FreqLast As Double, ByRef FreqNumIncs As Integer, ByRef FreqAddModal As Boolean, ByRef FreqAddModalDev As Boolean, ByRef FreqAddSpecified As Boolean, ByRef ModalCase As String, ByRef FreqNumModalDev As Integer, ByRef FreqModalDev() As Double, ByRef FreqNumSpecified As Integer, ByRef FreqSpecified() As Double) As Integer Implements cCasePowerSpectralDensity.GetFreqData
        Return ObjInner.GetFreqData(Name, FreqFirst, FreqLast, FreqNumIncs, FreqAddModal, FreqAddModalDev, FreqAddSpecified, ModalCase, FreqNumModalDev, FreqModalDev, FreqNumSpecified, FreqSpecified)
    End Function
    ''' <summary>
    ''' Reads the initial case name the same way the other wrappers in this file do, through a ByRef
    ''' String.
    ''' </summary>
    Private Function cCasePowerSpectralDensity_GetInitialCase(ByVal Name As String, ByRef InitialCase As String) As Integer Implements cCasePowerSpectralDensity.GetInitialCase
        Return ObjInner.GetInitialCase(Name, InitialCase)
    End Function
    ''' <summary>
    ''' Returns seven arrays sized by NumberLoads. This list carries PhaseAngle, which the
    ''' response-spectrum GetLoads further down lacks, so a load list cannot be passed between the
    ''' two interfaces unchanged.
    ''' </summary>
    Private Function cCasePowerSpectralDensity_GetLoads(ByVal Name As String, ByRef NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef Func() As String, ByRef SF() As Double, ByRef PhaseAngle() As Double, ByRef CSys() As String, ByRef Ang() As Double) As Integer Implements cCasePowerSpectralDensity.GetLoads
        Return ObjInner.GetLoads(Name, NumberLoads, LoadType, LoadName, Func, SF, PhaseAngle, CSys, Ang)
    End Function
    ''' <summary>
    ''' Registers the case under Name through the inner object. The wrapper adds nothing to that
    ''' step.
    ''' </summary>
    Private Function cCasePowerSpectralDensity_SetCase(ByVal Name As String) As Integer Implements cCasePowerSpectralDensity.SetCase
        Return ObjInner.SetCase(Name)
    End Function
    ''' <summary>
    ''' The two coefficients are passed by value. A nonzero return from the inner call is passed
    ''' back as-is and not turned into an exception.
    ''' </summary>
    Private Function cCasePowerSpectralDensity_SetDampConstant(ByVal Name As String, ByVal HysConMassCoeff As Double, ByVal HysConStiffCoeff As Double) As Integer Implements cCasePowerSpectralDensity.SetDampConstant
        Return ObjInner.SetDampConstant(Name, HysConMassCoeff, HysConStiffCoeff)
    End Function
    ''' <summary>
    ''' The frequency-unit code and the point count are passed by value, and the three arrays stay
    ''' ByRef. With HysIntNumFreqs = 0, the arrays are still forwarded exactly as supplied.
    ''' </summary>
    Private Function cCasePowerSpectralDensity_SetDampInterpolated(ByVal Name As String, ByVal HysIntFreqUnits As Integer, ByVal HysIntNumFreqs As Integer, ByRef HysIntFreq() As Double, ByRef HysIntMassCoeff() As Double, ByRef HysIntStiffCoeff() As Double) As Integer Implements cCasePowerSpectralDensity.SetDampInterpolated
        Return ObjInner.SetDampInterpolated(Name, HysIntFreqUnits, HysIntNumFreqs, HysIntFreq, HysIntMassCoeff, HysIntStiffCoeff)
    End Function
    ''' <summary>
    ''' All scalars are passed by value, and only FreqModalDev and FreqSpecified are ByRef. When
    ''' FreqNumModalDev or FreqNumSpecified is zero, the matching array is still forwarded as given,
    ''' so the inner call decides whether it is read.
    ''' </summary>
    Private Function cCasePowerSpectralDensity_SetFreqData(ByVal Name As String, ByVal FreqFirst As Double, ByVal FreqLast As Double, ByVal FreqNumIncs As Integer, ByVal FreqAddModal As Boolean, ByVal FreqAddModalDev As Boolean, ByVal FreqAddSpecified As Boolean, ByVal ModalCase As String, ByVal FreqNumModalDev As Integer, ByRef FreqModalDev() As Double, ByVal FreqNumSpecified As Integer, ByRef FreqSpecified() As Double) As Integer Implements cCasePowerSpectralDensity.SetFreqData
        Return ObjInner.SetFreqData(Name, FreqFirst, FreqLast, FreqNumIncs, FreqAddModal, FreqAddModalDev, FreqAddSpecified, ModalCase, FreqNumModalDev, FreqModalDev, FreqNumSpecified, FreqSpecified)
    End Function
    ''' <summary>
    ''' Sets the initial case. Like every setter here, its result is the inner call's status code
    ''' and nothing more.
    ''' </summary>
    Private Function cCasePowerSpectralDensity_SetInitialCase(ByVal Name As String, ByVal InitialCase As String) As Integer Implements cCasePowerSpectralDensity.SetInitialCase
        Return ObjInner.SetInitialCase(Name, InitialCase)
    End Function
    ''' <summary>
    ''' Takes the same seven arrays that GetLoads returns, in the same order. Values read from
    ''' GetLoads can therefore be sent straight back after editing.
    ''' </summary>
    Private Function cCasePowerSpectralDensity_SetLoads(ByVal Name As String, ByVal NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef Func() As String, ByRef SF() As Double, ByRef PhaseAngle() As Double, ByRef CSys() As String, ByRef Ang() As Double) As Integer Implements cCasePowerSpectralDensity.SetLoads
        Return ObjInner.SetLoads(Name, NumberLoads, LoadType, LoadName, Func, SF, PhaseAngle, CSys, Ang)
    End Function
End Class
''' <summary>
''' Exposes cCaseResponseSpectrum, the broadest interface in this file. It covers damping in
''' constant, interpolated, proportional and per-mode override forms, plus modal and directional
''' combination, eccentricity, the modal case and the load list, and all of these forward to
''' ObjInner.
''' </summary>
Friend Class wCaseResponseSpectrum
    Inherits cWrapper(Of cCaseResponseSpectrum)
    Implements cCaseResponseSpectrum
    ''' <summary>
    ''' Passes the given object to cWrapper.
    ''' </summary>
    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' Channel-name construction for the response-spectrum wrapper, done entirely by the base.
    ''' </summary>
    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub
    ''' <summary>
    ''' Unlike the power-spectral-density interface, this damping getter returns a single Double,
    ''' Damp, rather than mass and stiffness coefficients.
    ''' </summary>
    Private Function cCaseResponseSpectrum_GetDampConstant(ByVal Name As String, ByRef Damp As Double) As Integer Implements cCaseResponseSpectrum.GetDampConstant
        Return ObjInner.GetDampConstant(Name, Damp)
    End Function
    ''' <summary>
    ''' The Time and Damp arrays come back with NumberItems as their count, and DampType as an
    ''' Integer code. The wrapper does not interpret any of them.
    ''' </summary>
    Private Function cCaseResponseSpectrum_GetDampInterpolated(ByVal Name As String, ByRef DampType As Integer, ByRef NumberItems As Integer, ByRef Time() As Double, ByRef Damp() As Double) As Integer Implements cCaseResponseSpectrum.GetDampInterpolated
        Return ObjInner.GetDampInterpolated(Name, DampType, NumberItems, Time, Damp)
    End Function
    ''' <summary>
    ''' Per-mode overrides come back as a Mode array of Integers and a Damp array of Doubles, with
    ''' NumberItems as their count.
    ''' </summary>
    Private Function cCaseResponseSpectrum_GetDampOverrides(ByVal Name As String, ByRef NumberItems As Integer, ByRef Mode() As Integer, ByRef Damp() As Double) As Integer Implements cCaseResponseSpectrum.GetDampOverrides
        Return ObjInner.GetDampOverrides(Name, NumberItems, Mode, Damp)
    End Function
    ''' <summary>
    ''' Returns eight values in one call: a type code, DampA and DampB, then the pairs DampF1/DampF2
    ''' and DampD1/DampD2. SetDampProportional takes them back in the same order.
    ''' </summary>
    Private Function cCaseResponseSpectrum_GetDampProportional(ByVal Name As String, ByRef DampType As Integer, ByRef DampA As Double, ByRef DampB As Double, ByRef DampF1 As Double, ByRef DampF2 As Double, ByRef DampD1 As Double, ByRef DampD2 As Double) As Integer Implements cCaseResponseSpectrum.GetDampProportional
        Return ObjInner.GetDampProportional(Name, DampType, DampA, DampB, DampF1, DampF2, DampD1, DampD2)
    End Function
    ''' <summary>
    ''' Returns the damping type code exactly as the inner object reports it.
    ''' </summary>
    Private Function cCaseResponseSpectrum_GetDampType(ByVal Name As String, ByRef DampType As Integer) As Integer Implements cCaseResponseSpectrum.GetDampType
        Return ObjInner.GetDampType(Name, DampType)
    End Function
    ''' <summary>
    ''' Returns every diaphragm override at once as the Diaph and Eccen arrays with count Num. The
    ''' setter, by contrast, handles one diaphragm per call.
    ''' </summary>
    Private Function cCaseResponseSpectrum_GetDiaphragmEccentricityOverride(ByVal Name As String, ByRef Num As Integer, ByRef Diaph() As String, ByRef Eccen() As Double) As Integer Implements cCaseResponseSpectrum.GetDiaphragmEccentricityOverride
        Return ObjInner.GetDiaphragmEccentricityOverride(Name, Num, Diaph, Eccen)
    End Function
    ''' <summary>
    ''' Returns the directional combination as a type code plus a single scale factor SF.
    ''' </summary>
    Private Function cCaseResponseSpectrum_GetDirComb(ByVal Name As String, ByRef MyType As Integer, ByRef SF As Double) As Integer Implements cCaseResponseSpectrum.GetDirComb
        Return ObjInner.GetDirComb(Name, MyType, SF)
    End Function
    ''' <summary>
    ''' Returns the case-wide eccentricity as one Double. Diaphragm-specific values are read through
    ''' GetDiaphragmEccentricityOverride instead.
    ''' </summary>
    Private Function cCaseResponseSpectrum_GetEccentricity(ByVal Name As String, ByRef Eccen As Double) As Integer Implements cCaseResponseSpectrum.GetEccentricity
        Return ObjInner.GetEccentricity(Name, Eccen)
    End Function
    ''' <summary>
    ''' Returns five arrays sized by NumberLoads: LoadName, Func, SF, CSys and Ang. There is no
    ''' LoadType or PhaseAngle array here, unlike the power-spectral-density list.
    ''' </summary>
    Private Function cCaseResponseSpectrum_GetLoads(ByVal Name As String, ByRef NumberLoads As Integer, ByRef LoadName() As String, ByRef Func() As String, ByRef SF() As Double, ByRef CSys() As String, ByRef Ang() As Double) As Integer Implements cCaseResponseSpectrum.GetLoads
        Return ObjInner.GetLoads(Name, NumberLoads, LoadName, Func, SF, CSys, Ang)
    End Function
    ''' <summary>
    ''' Returns the modal case name through a ByRef String.
    ''' </summary>
    Private Function cCaseResponseSpectrum_GetModalCase(ByVal Name As String, ByRef ModalCase As String) As Integer Implements cCaseResponseSpectrum.GetModalCase
        Return ObjInner.GetModalCase(Name, ModalCase)
    End Function
    ''' <summary>
    ''' This form has no PeriodicRigidCombType. It forwards to GetModalComb on the inner object, not
    ''' to GetModalComb_1, so each form returns exactly what its own inner member supplies.
    ''' </summary>
    Private Function cCaseResponseSpectrum_GetModalComb(ByVal Name As String, ByRef MyType As Integer, ByRef F1 As Double, ByRef F2 As Double, ByRef Td As Double) As Integer Implements cCaseResponseSpectrum.GetModalComb
        Return ObjInner.GetModalComb(Name, MyType, F1, F2, Td)
    End Function
    ''' <summary>
    ''' The _1 form adds PeriodicRigidCombType between F2 and Td. Code moving between the two forms
    ''' must insert or drop that argument in that position.
    ''' </summary>
    Private Function cCaseResponseSpectrum_GetModalComb_1(ByVal Name As String, ByRef MyType As Integer, ByRef F1 As Double, ByRef F2 As Double, ByRef PeriodicRigidCombType As Integer, ByRef Td As Double) As Integer Implements cCaseResponseSpectrum.GetModalComb_1
        Return ObjInner.GetModalComb_1(Name, MyType, F1, F2, PeriodicRigidCombType, Td)
    End Function
    ''' <summary>
    ''' Forwards case creation by name to the inner object.
    ''' </summary>
    Private Function cCaseResponseSpectrum_SetCase(ByVal Name As String) As Integer Implements cCaseResponseSpectrum.SetCase
        Return ObjInner.SetCase(Name)
    End Function
    ''' <summary>
    ''' Sets the single case-wide eccentricity value. Per-diaphragm overrides are set through a
    ''' separate member.
    ''' </summary>
    Private Function cCaseResponseSpectrum_SetEccentricity(ByVal Name As String, ByVal Eccen As Double) As Integer Implements cCaseResponseSpectrum.SetEccentricity
        Return ObjInner.SetEccentricity(Name, Eccen)
    End Function
    ''' <summary>
    ''' Writes the five load arrays. NumberLoads goes by value and is not checked against any array
    ''' length here.
    ''' </summary>
    Private Function cCaseResponseSpectrum_SetLoads(ByVal Name As String, ByVal NumberLoads As Integer, ByRef LoadName() As String, ByRef Func() As String, ByRef SF() As Double, ByRef CSys() As String, ByRef Ang() As Double) As Integer Implements cCaseResponseSpectrum.SetLoads
        Return ObjInner.SetLoads(Name, NumberLoads, LoadName, Func, SF, CSys, Ang)
    End Function
    ''' <summary>
    ''' Sets the modal case by name. Both strings are passed by value.
    ''' </summary>
    Private Function cCaseResponseSpectrum_SetModalCase(ByVal Name As String, ByVal ModalCase As String) As Integer Implements cCaseResponseSpectrum.SetModalCase
        Return ObjInner.SetModalCase(Name, ModalCase)
    End Function
    ''' <summary>
    ''' Sets the one-value damping form, with Damp passed by value.
    ''' </summary>
    Private Function cCaseResponseSpectrum_SetDampConstant(ByVal Name As String, ByVal Damp As Double) As Integer Implements cCaseResponseSpectrum.SetDampConstant
        Return ObjInner.SetDampConstant(Name, Damp)
    End Function
    ''' <summary>
    ''' DampType and NumberItems are passed by value, while Time and Damp stay ByRef. For example,
    ''' NumberItems = 3 with four-element arrays is forwarded exactly like that.
    ''' </summary>
    Private Function cCaseResponseSpectrum_SetDampInterpolated(ByVal Name As String, ByVal DampType As Integer, ByVal NumberItems As Integer, ByRef Time() As Double, ByRef Damp() As Double) As Integer Implements cCaseResponseSpectrum.SetDampInterpolated
        Return ObjInner.SetDampInterpolated(Name, DampType, NumberItems, Time, Damp)
    End Function
    ''' <summary>
    ''' Sets the per-mode overrides from the Mode and Damp arrays with count NumberItems. Nothing
    ''' here checks them for duplicate modes.
    ''' </summary>
    Private Function cCaseResponseSpectrum_SetDampOverrides(ByVal Name As String, ByVal NumberItems As Integer, ByRef Mode() As Integer, ByRef Damp() As Double) As Integer Implements cCaseResponseSpectrum.SetDampOverrides
        Return ObjInner.SetDampOverrides(Name, NumberItems, Mode, Damp)
    End Function
    ''' <summary>
    ''' Takes the same eight values in the same order as GetDampProportional, so a read-modify-write
    ''' round trip needs no reordering.
    ''' </summary>
    Private Function cCaseResponseSpectrum_SetDampProportional(ByVal Name As String, ByVal DampType As Integer, ByVal DampA As Double, ByVal DampB As Double, ByVal DampF1 As Double, ByVal DampF2 As Double, ByVal DampD1 As Double, ByVal DampD2 As Double) As Integer Implements cCaseResponseSpectrum.SetDampProportional
        Return ObjInner.SetDampProportional(Name, DampType, DampA, DampB, DampF1, DampF2, DampD1, DampD2)
    End Function
    ''' <summary>
    ''' Acts on one diaphragm per call. Delete defaults to False as declared here and is always
    ''' forwarded explicitly, so restoring the several overrides read by the getter takes one call
    ''' per array element.
    ''' </summary>
    Private Function cCaseResponseSpectrum_SetDiaphragmEccentricityOverride(ByVal Name As String, ByVal Diaph As String, ByVal Eccen As Double, Optional ByVal Delete As Boolean = False) As Integer Implements cCaseResponseSpectrum.SetDiaphragmEccentricityOverride
        Return ObjInner.SetDiaphragmEccentricityOverride(Name, Diaph, Eccen, Delete)
    End Function
    ''' <summary>
    ''' Sets the directional combination type code and its scale factor together.
    ''' </summary>
    Private Function cCaseResponseSpectrum_SetDirComb(ByVal Name As String, ByVal MyType As Integer, ByVal SF As Double) As Integer Implements cCaseResponseSpectrum.SetDirComb
        Return ObjInner.SetDirComb(Name, MyType, SF)
    End Function
    ''' <summary>
    ''' The inner call always receives all five arguments. With the defaults declared here,
    ''' SetModalComb(name, t) arrives at the inner object as SetModalComb(name, t, 1, 0, 60).
    ''' </summary>
    Private Function cCaseResponseSpectrum_SetModalComb(ByVal Name As String, ByVal MyType As Integer, Optional ByVal F1 As Double = 1, Optional ByVal F2 As Double = 0, Optional ByVal Td As Double = 60) As Integer Implements cCaseResponseSpectrum.SetModalComb
        Return ObjInner.SetModalComb(Name, MyType, F1, F2, Td)
    End Function
    ''' <summary>
    ''' The same defaults apply as in SetModalComb, plus PeriodicRigidCombType = 1. So
    ''' SetModalComb_1(name, t) would arrive as SetModalComb_1(name, t, 1, 0, 1, 60).
    ''' </summary>
    Private Function cCaseResponseSpectrum_SetModalComb_1(ByVal Name As String, ByVal MyType As Integer, Optional ByVal F1 As Double = 1, Optional ByVal F2 As Double = 0, Optional ByVal PeriodicRigidCombType As Integer = 1, Optional ByVal Td As Double = 60) As Integer Implements cCaseResponseSpectrum.SetModalComb_1
        Return ObjInner.SetModalComb_1(Name, MyType, F1, F2, PeriodicRigidCombType, Td)
    End Function
End Class
''' <summary>
''' Exposes cCaseStaticLinear, the smallest case surface here. It covers only case creation, the
''' initial case, and a load list made of LoadType, LoadName and SF arrays.
''' </summary>
Friend Class wCaseStaticLinear
    Inherits cWrapper(Of cCaseStaticLinear)
    Implements cCaseStaticLinear
    ''' <summary>
    ''' Passes the object to cWrapper.
    ''' </summary>
    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' Leaves channel-name handling entirely to the base class.
    ''' </summary>
    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub
    ''' <summary>
    ''' Returns the initial case name by reference.
    ''' </summary>
    Private Function cCaseStaticLinear_GetInitialCase(ByVal Name As String, ByRef InitialCase As String) As Integer Implements cCaseStaticLinear.GetInitialCase
        Return ObjInner.GetInitialCase(Name, InitialCase)
    End Function
    ''' <summary>
    ''' Returns three arrays with NumberLoads as their count. The same three-array shape appears in
    ''' the multistep and nonlinear static wrappers.
    ''' </summary>
    Private Function cCaseStaticLinear_GetLoads(ByVal Name As String, ByRef NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef SF() As Double) As Integer Implements cCaseStaticLinear.GetLoads
        Return ObjInner.GetLoads(Name, NumberLoads, LoadType, LoadName, SF)
    End Function
    ''' <summary>
    ''' Creates or addresses the case by name through the inner object.
    ''' </summary>
    Private Function cCaseStaticLinear_SetCase(ByVal Name As String) As Integer Implements cCaseStaticLinear.SetCase
        Return ObjInner.SetCase(Name)
    End Function
    ''' <summary>
    ''' Sets the initial case. Both arguments are passed by value.
    ''' </summary>
    Private Function cCaseStaticLinear_SetInitialCase(ByVal Name As String, ByVal InitialCase As String) As Integer Implements cCaseStaticLinear.SetInitialCase
        Return ObjInner.SetInitialCase(Name, InitialCase)
    End Function
    ''' <summary>
    ''' NumberLoads is passed by value, and the three arrays stay ByRef, matching GetLoads so that
    ''' values read there can be written back directly.
    ''' </summary>
    Private Function cCaseStaticLinear_SetLoads(ByVal Name As String, ByVal NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef SF() As Double) As Integer Implements cCaseStaticLinear.SetLoads
        Return ObjInner.SetLoads(Name, NumberLoads, LoadType, LoadName, SF)
    End Function
End Class
''' <summary>
''' Has member shapes identical to wCaseStaticLinear but implements a different interface over a
''' different inner type. An instance of one therefore cannot stand in for the other.
''' </summary>
Friend Class wCaseStaticLinearMultistep
    Inherits cWrapper(Of cCaseStaticLinearMultistep)
    Implements cCaseStaticLinearMultistep
    ''' <summary>
    ''' Passes the object to cWrapper.
    ''' </summary>
    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' Construction from a channel name, resolved by the base class.
    ''' </summary>
    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub
    ''' <summary>
    ''' Returns the initial case name through a ByRef String.
    ''' </summary>
    Private Function cCaseStaticLinearMultistep_GetInitialCase(ByVal Name As String, ByRef InitialCase As String) As Integer Implements cCaseStaticLinearMultistep.GetInitialCase
        Return ObjInner.GetInitialCase(Name, InitialCase)
    End Function
    ''' <summary>
    ''' Returns the load list as LoadType, LoadName and SF arrays with count NumberLoads.
    ''' </summary>
    Private Function cCaseStaticLinearMultistep_GetLoads(ByVal Name As String, ByRef NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef SF() As Double) As Integer Implements cCaseStaticLinearMultistep.GetLoads
        Return ObjInner.GetLoads(Name, NumberLoads, LoadType, LoadName, SF)
    End Function
    ''' <summary>
    ''' Forwards case creation by name.
    ''' </summary>
    Private Function cCaseStaticLinearMultistep_SetCase(ByVal Name As String) As Integer Implements cCaseStaticLinearMultistep.SetCase
        Return ObjInner.SetCase(Name)
    End Function
    ''' <summary>
    ''' Sets the initial case by name.
    ''' </summary>
    Private Function cCaseStaticLinearMultistep_SetInitialCase(ByVal Name As String, ByVal InitialCase As String) As Integer Implements cCaseStaticLinearMultistep.SetInitialCase
        Return ObjInner.SetInitialCase(Name, InitialCase)
    End Function
    ''' <summary>
    ''' Forwards the three load arrays with NumberLoads unchanged. Any mismatch with the array
    ''' lengths is left to the inner call.
    ''' </summary>
    Private Function cCaseStaticLinearMultistep_SetLoads(ByVal Name As String, ByVal NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef SF() As Double) As Integer Implements cCaseStaticLinearMultistep.SetLoads
        Return ObjInner.SetLoads(Name, NumberLoads, LoadType, LoadName, SF)
    End Function
End Class
''' <summary>
''' Exposes cCaseStaticNonlinear. Beyond the load list it forwards geometric nonlinearity, hinge
''' unloading, load application, results saving, solution control, target force, modal case and mass
''' source settings, each with a getter and a setter of matching argument order.
''' </summary>
Friend Class wCaseStaticNonlinear
    Inherits cWrapper(Of cCaseStaticNonlinear)
    Implements cCaseStaticNonlinear
    ''' <summary>
    ''' Passes the object to cWrapper.
    ''' </summary>
    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' Construction from a channel name, resolved by the base class.
    ''' </summary>
    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub
    ''' <summary>
    ''' Returns the geometric nonlinearity option as a raw Integer code.
    ''' </summary>
    Private Function cCaseStaticNonlinear_GetGeometricNonlinearity(ByVal Name As String, ByRef NLGeomType As Integer) As Integer Implements cCaseStaticNonlinear.GetGeometricNonlinearity
        Return ObjInner.GetGeometricNonlinearity(Name, NLGeomType)
    End Function
    ''' <summary>
    ''' Returns the hinge unloading option as a raw Integer code.
    ''' </summary>
    Private Function cCaseStaticNonlinear_GetHingeUnloading(ByVal Name As String, ByRef UnloadType As Integer) As Integer Implements cCaseStaticNonlinear.GetHingeUnloading
        Return ObjInner.GetHingeUnloading(Name, UnloadType)
    End Function
    ''' <summary>
    ''' Returns the initial case name by reference.
    ''' </summary>
    Private Function cCaseStaticNonlinear_GetInitialCase(ByVal Name As String, ByRef InitialCase As String) As Integer Implements cCaseStaticNonlinear.GetInitialCase
        Return ObjInner.GetInitialCase(Name, InitialCase)
    End Function
    ''' <summary>
    ''' Returns eight values in one call: the LoadControl, DispType, Monitor and DOF codes, the
    ''' Displ magnitude, and the PointName and GDispl strings. SetLoadApplication takes them in the
    ''' same order.
    ''' </summary>
    Private Function cCaseStaticNonlinear_GetLoadApplication(ByVal Name As String, ByRef LoadControl As Integer, ByRef DispType As Integer, ByRef Displ As Double, ByRef Monitor As Integer, ByRef DOF As Integer, ByRef PointName As String, ByRef GDispl As String) As Integer Implements cCaseStaticNonlinear.GetLoadApplication
        Return ObjInner.GetLoadApplication(Name, LoadControl, DispType, Displ, Monitor, DOF, PointName, GDispl)
    End Function
    ''' <summary>
    ''' Returns the same three-array load list as the linear static wrappers.
    ''' </summary>
    Private Function cCaseStaticNonlinear_GetLoads(ByVal Name As String, ByRef NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef SF() As Double) As Integer Implements cCaseStaticNonlinear.GetLoads
        Return ObjInner.GetLoads(Name, NumberLoads, LoadType, LoadName, SF)
    End Function
    ''' <summary>
    ''' Returns the modal case name through a ByRef String.
    ''' </summary>
    Private Function cCaseStaticNonlinear_GetModalCase(ByVal Name As String, ByRef ModalCase As String) As Integer Implements cCaseStaticNonlinear.GetModalCase
        Return ObjInner.GetModalCase(Name, ModalCase)
    End Function
    ''' <summary>
    ''' Returns the results-saving settings. The Boolean SaveMultipleSteps comes first, then the
    ''' minimum and maximum saved-state counts and the PositiveOnly flag.
    ''' </summary>
    Private Function cCaseStaticNonlinear_GetResultsSaved(ByVal Name As String, ByRef SaveMultipleSteps As Boolean, ByRef MinSavedStates As Integer, ByRef MaxSavedStates As Integer, ByRef PositiveOnly As Boolean) As Integer Implements cCaseStaticNonlinear.GetResultsSaved
        Return ObjInner.GetResultsSaved(Name, SaveMultipleSteps, MinSavedStates, MaxSavedStates, PositiveOnly)
    End Function
    ''' <summary>
    ''' Returns ten solver-control values. The argument order is MaxTotalSteps, MaxFailedSubSteps,
    ''' MaxIterCS, MaxIterNR, TolConvD, UseEventStepping, TolEventD, MaxLineSearchPerIter,
    ''' TolLineSearch, LineSearchStepFact.
    ''' </summary>
    Private Function cCaseStaticNonlinear_GetSolControlParameters(ByVal Name As String, ByRef MaxTotalSteps As Integer, ByRef MaxFailedSubSteps As Integer, ByRef MaxIterCS As Integer, ByRef MaxIterNR As Integer, ByRef TolConvD As Double, ByRef UseEventStepping As Boolean, ByRef TolEventD As Double, ByRef MaxLineSearchPerIter As Integer, ByRef TolLineSearch As Double, ByRef LineSearchStepFact As Double) As Integer Implements cCaseStaticNonlinear.GetSolControlParameters
        Return ObjInner.GetSolControlParameters(Name, MaxTotalSteps, MaxFailedSubSteps, MaxIterCS, MaxIterNR, TolConvD, UseEventStepping, TolEventD, MaxLineSearchPerIter, TolLineSearch, LineSearchStepFact)
    End Function
    ''' <summary>
    ''' Returns the target-force settings: a Double tolerance, an iteration limit, an acceleration
    ''' factor and the NoStop flag.
    ''' </summary>
    Private Function cCaseStaticNonlinear_GetTargetForceParameters(ByVal Name As String, ByRef TolConvF As Double, ByRef MaxIter As Integer, ByRef AccelFact As Double, ByRef NoStop As Boolean) As Integer Implements cCaseStaticNonlinear.GetTargetForceParameters
        Return ObjInner.GetTargetForceParameters(Name, TolConvF, MaxIter, AccelFact, NoStop)
    End Function
    ''' <summary>
    ''' Returns the mass source name, parameter mSource, through a ByRef String.
    ''' </summary>
    Private Function cCaseStaticNonlinear_GetMassSource(ByVal Name As String, ByRef mSource As String) As Integer Implements cCaseStaticNonlinear.GetMassSource
        Return ObjInner.GetMassSource(Name, mSource)
    End Function
    ''' <summary>
    ''' Sets the mass source by name, with both strings passed by value.
    ''' </summary>
    Private Function cCaseStaticNonlinear_SetMassSource(ByVal Name As String, ByVal mSource As String) As Integer Implements cCaseStaticNonlinear.SetMassSource
        Return ObjInner.SetMassSource(Name, mSource)
    End Function
    ''' <summary>
    ''' Forwards case creation by name.
    ''' </summary>
    Private Function cCaseStaticNonlinear_SetCase(ByVal Name As String) As Integer Implements cCaseStaticNonlinear.SetCase
        Return ObjInner.SetCase(Name)
    End Function
    ''' <summary>
    ''' Sets the geometric nonlinearity option code. The value is forwarded without any range check.
    ''' </summary>
    Private Function cCaseStaticNonlinear_SetGeometricNonlinearity(ByVal Name As String, ByVal NLGeomType As Integer) As Integer Implements cCaseStaticNonlinear.SetGeometricNonlinearity
        Return ObjInner.SetGeometricNonlinearity(Name, NLGeomType)
    End Function
    ''' <summary>
    ''' Sets the hinge unloading option code. The value is forwarded without any range check.
    ''' </summary>
    Private Function cCaseStaticNonlinear_SetHingeUnloading(ByVal Name As String, ByVal UnloadType As Integer) As Integer Implements cCaseStaticNonlinear.SetHingeUnloading
        Return ObjInner.SetHingeUnloading(Name, UnloadType)
    End Function
    ''' <summary>
    ''' Sets the initial case by name.
    ''' </summary>
    Private Function cCaseStaticNonlinear_SetInitialCase(ByVal Name As String, ByVal InitialCase As String) As Integer Implements cCaseStaticNonlinear.SetInitialCase
        Return ObjInner.SetInitialCase(Name, InitialCase)
    End Function
    ''' <summary>
    ''' Takes the eight load-application values in the same order GetLoadApplication returns them.
    ''' All of them, the strings included, are passed by value.
    ''' </summary>
    Private Function cCaseStaticNonlinear_SetLoadApplication(ByVal Name As String, ByVal LoadControl As Integer, ByVal DispType As Integer, ByVal Displ As Double, ByVal Monitor As Integer, ByVal DOF As Integer, ByVal PointName As String, ByVal GDispl As String) As Integer Implements cCaseStaticNonlinear.SetLoadApplication
        Return ObjInner.SetLoadApplication(Name, LoadControl, DispType, Displ, Monitor, DOF, PointName, GDispl)
    End Function
    ''' <summary>
    ''' Writes the three load arrays with count NumberLoads.
    ''' </summary>
    Private Function cCaseStaticNonlinear_SetLoads(ByVal Name As String, ByVal NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef SF() As Double) As Integer Implements cCaseStaticNonlinear.SetLoads
        Return ObjInner.SetLoads(Name, NumberLoads, LoadType, LoadName, SF)
    End Function
    ''' <summary>
    ''' Sets the modal case name.
    ''' </summary>
    Private Function cCaseStaticNonlinear_SetModalCase(ByVal Name As String, ByVal ModalCase As String) As Integer Implements cCaseStaticNonlinear.SetModalCase
        Return ObjInner.SetModalCase(Name, ModalCase)
    End Function
    ''' <summary>
    ''' Only SaveMultipleSteps is required. With the defaults declared here, SetResultsSaved(name,
    ''' True) arrives at the inner object as SetResultsSaved(name, True, 10, 100, True).
    ''' </summary>
    Private Function cCaseStaticNonlinear_SetResultsSaved(ByVal Name As String, ByVal SaveMultipleSteps As Boolean, Optional ByVal MinSavedStates As Integer = 10, Optional ByVal MaxSavedStates As Integer = 100, Optional ByVal PositiveOnly As Boolean = True) As Integer Implements cCaseStaticNonlinear.SetResultsSaved
        Return ObjInner.SetResultsSaved(Name, SaveMultipleSteps, MinSavedStates, MaxSavedStates, PositiveOnly)
    End Function
    ''' <summary>
    ''' The argument order matches GetSolControlParameters exactly, so all ten values read there can
    ''' be passed straight back. Every value is passed by value.
    ''' </summary>
    Private Function cCaseStaticNonlinear_SetSolControlParameters(ByVal Name As String, ByVal MaxTotalSteps As Integer, ByVal MaxFailedSubSteps As Integer, ByVal MaxIterCS As Integer, ByVal MaxIterNR As Integer, ByVal TolConvD As Double, ByVal UseEventStepping As Boolean, ByVal TolEventD As Double, ByVal MaxLineSearchPerIter As Integer, ByVal TolLineSearch As Double, ByVal LineSearchStepFact As Double) As Integer Implements cCaseStaticNonlinear.SetSolControlParameters
        Return ObjInner.SetSolControlParameters(Name, MaxTotalSteps, MaxFailedSubSteps, MaxIterCS, MaxIterNR, TolConvD, UseEventStepping, TolEventD, MaxLineSearchPerIter, TolLineSearch, LineSearchStepFact)
    End Function
    ''' <summary>
    ''' Takes the four target-force values in getter order: TolConvF, MaxIter, AccelFact, NoStop.
    ''' </summary>
    Private Function cCaseStaticNonlinear_SetTargetForceParameters(ByVal Name As String, ByVal TolConvF As Double, ByVal MaxIter As Integer, ByVal AccelFact As Double, ByVal NoStop As Boolean) As Integer Implements cCaseStaticNonlinear.SetTargetForceParameters
        Return ObjInner.SetTargetForceParameters(Name, TolConvF, MaxIter, AccelFact, NoStop)
    End Function
End Class
''' <summary>
''' Exposes cCaseStaticNonlinearStaged. It shares the nonlinear static members except load
''' application and the modal case, and adds material nonlinearity, a different results-saving
''' shape, stage definitions and per-stage operation data, each in several suffixed forms.
''' </summary>
Friend Class wCaseStaticNonlinearStaged
    Inherits cWrapper(Of cCaseStaticNonlinearStaged)
    Implements cCaseStaticNonlinearStaged
    ''' <summary>
    ''' Passes the object to cWrapper.
    ''' </summary>
    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' Construction from a channel name, resolved by the base class.
    ''' </summary>
    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub
    ''' <summary>
    ''' Returns the geometric nonlinearity option code.
    ''' </summary>
    Private Function cCaseStaticNonlinearStaged_GetGeometricNonlinearity(ByVal Name As String, ByRef NLGeomType As Integer) As Integer Implements cCaseStaticNonlinearStaged.GetGeometricNonlinearity
        Return ObjInner.GetGeometricNonlinearity(Name, NLGeomType)
    End Function
    ''' <summary>
    ''' Returns the hinge unloading option code.
    ''' </summary>
    Private Function cCaseStaticNonlinearStaged_GetHingeUnloading(ByVal Name As String, ByRef UnloadType As Integer) As Integer Implements cCaseStaticNonlinearStaged.GetHingeUnloading
        Return ObjInner.GetHingeUnloading(Name, UnloadType)
    End Function
    ''' <summary>
    ''' Returns the initial case name by reference.
    ''' </summary>
    Private Function cCaseStaticNonlinearStaged_GetInitialCase(ByVal Name As String, ByRef InitialCase As String) As Integer Implements cCaseStaticNonlinearStaged.GetInitialCase
        Return ObjInner.GetInitialCase(Name, InitialCase)
    End Function
    ''' <summary>
    ''' Returns one Boolean, TimeDepMatProp, as the material nonlinearity setting.
    ''' </summary>
    Private Function cCaseStaticNonlinearStaged_GetMaterialNonlinearity(ByVal Name As String, ByRef TimeDepMatProp As Boolean) As Integer Implements cCaseStaticNonlinearStaged.GetMaterialNonlinearity
        Return ObjInner.GetMaterialNonlinearity(Name, TimeDepMatProp)
    End Function
    ''' <summary>
    ''' Unlike the nonlinear static version, this one returns three Integers (StagedSaveOption,
    ''' StagedMinSteps, StagedMinStepsTD) and no Boolean flags.
    ''' </summary>
    Private Function cCaseStaticNonlinearStaged_GetResultsSaved(ByVal Name As String, ByRef StagedSaveOption As Integer, ByRef StagedMinSteps As Integer, ByRef StagedMinStepsTD As Integer) As Integer Implements cCaseStaticNonlinearStaged.GetResultsSaved
        Return ObjInner.GetResultsSaved(Name, StagedSaveOption, StagedMinSteps, StagedMinStepsTD)
    End Function
    ''' <summary>
    ''' Returns the same ten solver-control values, in the same order, as the nonlinear static
    ''' wrapper.
    ''' </summary>
    Private Function cCaseStaticNonlinearStaged_GetSolControlParameters(ByVal Name As String, ByRef MaxTotalSteps As Integer, ByRef MaxFailedSubSteps As Integer, ByRef MaxIterCS As Integer, ByRef MaxIterNR As Integer, ByRef TolConvD As Double, ByRef UseEventStepping As Boolean, ByRef TolEventD As Double, ByRef MaxLineSearchPerIter As Integer, ByRef TolLineSearch As Double, ByRef LineSearchStepFact As Double) As Integer Implements cCaseStaticNonlinearStaged.GetSolControlParameters
        Return ObjInner.GetSolControlParameters(Name, MaxTotalSteps, MaxFailedSubSteps, MaxIterCS, MaxIterNR, TolConvD, UseEventStepping, TolEventD, MaxLineSearchPerIter, TolLineSearch, LineSearchStepFact)
    End Function
    ''' <summary>
    ''' Reads the operations of one stage. Stage is ByRef here, and the six arrays come back with
    ''' NumberOperations as their count, with GroupName naming the target of each operation.
    ''' </summary>
    Private Function cCaseStaticNonlinearStaged_GetStageData(ByVal Name As String, ByRef Stage As Integer, ByRef NumberOperations As Integer, ByRef Operation() As Integer, ByRef GroupName() As String, ByRef Age() As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef SF() As Double) As Integer Implements cCaseStaticNonlinearStaged.GetStageData
        Return ObjInner.GetStageData(Name, Stage, NumberOperations, Operation, GroupName, Age, LoadType, LoadName, SF)
    End Function
    ''' <summary>
    ''' The _1 form replaces GroupName with the ObjectType/ObjectName pair and LoadType/LoadName
    ''' with MyType/MyName. Age stays an Integer array.
    ''' </summary>
    Private Function cCaseStaticNonlinearStaged_GetStageData_1(ByVal Name As String, ByRef Stage As Integer, ByRef NumberOperations As Integer, ByRef Operation() As Integer, ByRef ObjectType() As String, ByRef ObjectName() As String, ByRef Age() As Integer, ByRef MyType() As String, ByRef MyName() As String, ByRef SF() As Double) As Integer Implements cCaseStaticNonlinearStaged.GetStageData_1
        Return ObjInner.GetStageData_1(Name, Stage, NumberOperations, Operation, ObjectType, ObjectName, Age, MyType, MyName, SF)
    End Function
    ''' <summary>
    ''' The _2 form has the same shape as _1, except that Age is a Double array. It forwards to
    ''' GetStageData_2 so that fractional ages are not cut to Integers.
    ''' </summary>
    Private Function cCaseStaticNonlinearStaged_GetStageData_2(ByVal Name As String, ByRef Stage As Integer, ByRef NumberOperations As Integer, ByRef Operation() As Integer, ByRef ObjectType() As String, ByRef ObjectName() As String, ByRef Age() As Double, ByRef MyType() As String, ByRef MyName() As String, ByRef SF() As Double) As Integer Implements cCaseStaticNonlinearStaged.GetStageData_2
        Return ObjInner.GetStageData_2(Name, Stage, NumberOperations, Operation, ObjectType, ObjectName, Age, MyType, MyName, SF)
    End Function
    ''' <summary>
    ''' Returns the stages as Integer Duration and Comment arrays with count NumberStages.
    ''' </summary>
    Private Function cCaseStaticNonlinearStaged_GetStageDefinitions(ByVal Name As String, ByRef NumberStages As Integer, ByRef Duration() As Integer, ByRef Comment() As String) As Integer Implements cCaseStaticNonlinearStaged.GetStageDefinitions
        Return ObjInner.GetStageDefinitions(Name, NumberStages, Duration, Comment)
    End Function
    ''' <summary>
    ''' The _1 form adds the Output Boolean array and the OutputName array between Duration and
    ''' Comment, with Duration still Integer.
    ''' </summary>
    Private Function cCaseStaticNonlinearStaged_GetStageDefinitions_1(ByVal Name As String, ByRef NumberStages As Integer, ByRef Duration() As Integer, ByRef Output() As Boolean, ByRef OutputName() As String, ByRef Comment() As String) As Integer Implements cCaseStaticNonlinearStaged.GetStageDefinitions_1
        Return ObjInner.GetStageDefinitions_1(Name, NumberStages, Duration, Output, OutputName, Comment)
    End Function
    ''' <summary>
    ''' The _2 form has the same shape as _1, except that Duration is a Double array.
    ''' </summary>
    Private Function cCaseStaticNonlinearStaged_GetStageDefinitions_2(ByVal Name As String, ByRef NumberStages As Integer, ByRef Duration() As Double, ByRef Output() As Boolean, ByRef OutputName() As String, ByRef Comment() As String) As Integer Implements cCaseStaticNonlinearStaged.GetStageDefinitions_2
        Return ObjInner.GetStageDefinitions_2(Name, NumberStages, Duration, Output, OutputName, Comment)
    End Function
    ''' <summary>
    ''' Returns the target-force settings in the same order as the nonlinear static wrapper.
    ''' </summary>
    Private Function cCaseStaticNonlinearStaged_GetTargetForceParameters(ByVal Name As String, ByRef TolConvF As Double, ByRef MaxIter As Integer, ByRef AccelFact As Double, ByRef NoStop As Boolean) As Integer Implements cCaseStaticNonlinearStaged.GetTargetForceParameters
        Return ObjInner.GetTargetForceParameters(Name, TolConvF, MaxIter, AccelFact, NoStop)
    End Function
    ''' <summary>
    ''' Returns the mass source name through a ByRef String.
    ''' </summary>
    Private Function cCaseStaticNonlinearStaged_GetMassSource(ByVal Name As String, ByRef mSource As String) As Integer Implements cCaseStaticNonlinearStaged.GetMassSource
        Return ObjInner.GetMassSource(Name, mSource)
    End Function
    ''' <summary>
    ''' Sets the mass source by name.
    ''' </summary>
    Private Function cCaseStaticNonlinearStaged_SetMassSource(ByVal Name As String, ByVal mSource As String) As Integer Implements cCaseStaticNonlinearStaged.SetMassSource
        Return ObjInner.SetMassSource(Name, mSource)
    End Function
    ''' <summary>
    ''' Forwards case creation by name.
    ''' </summary>
    Private Function cCaseStaticNonlinearStaged_SetCase(ByVal Name As String) As Integer Implements cCaseStaticNonlinearStaged.SetCase
        Return ObjInner.SetCase(Name)
    End Function
    ''' <summary>
    ''' Sets the geometric nonlinearity option code without a range check.
    ''' </summary>
    Private Function cCaseStaticNonlinearStaged_SetGeometricNonlinearity(ByVal Name As String, ByVal NLGeomType As Integer) As Integer Implements cCaseStaticNonlinearStaged.SetGeometricNonlinearity
        Return ObjInner.SetGeometricNonlinearity(Name, NLGeomType)
    End Function
    ''' <summary>
    ''' Sets the hinge unloading option code without a range check.
    ''' </summary>
    Private Function cCaseStaticNonlinearStaged_SetHingeUnloading(ByVal Name As String, ByVal UnloadType As Integer) As Integer Implements cCaseStaticNonlinearStaged.SetHingeUnloading
        Return ObjInner.SetHingeUnloading(Name, UnloadType)
    End Function
    ''' <summary>
    ''' Sets the initial case by name.
    ''' </summary>
    Private Function cCaseStaticNonlinearStaged_SetInitialCase(ByVal Name As String, ByVal InitialCase As String) As Integer Implements cCaseStaticNonlinearStaged.SetInitialCase
        Return ObjInner.SetInitialCase(Name, InitialCase)
    End Function
    ''' <summary>
    ''' Sets the single time-dependent material flag.
    ''' </summary>
    Private Function cCaseStaticNonlinearStaged_SetMaterialNonlinearity(ByVal Name As String, ByVal TimeDepMatProp As Boolean) As Integer Implements cCaseStaticNonlinearStaged.SetMaterialNonlinearity
        Return ObjInner.SetMaterialNonlinearity(Name, TimeDepMatProp)
    End Function
    ''' <summary>
    ''' With the defaults declared here, SetResultsSaved(name, opt) arrives at the inner object as
    ''' SetResultsSaved(name, opt, 1, 1).
    ''' </summary>
    Private Function cCaseStaticNonlinearStaged_SetResultsSaved(ByVal Name As String, ByVal StagedSaveOption As Integer, Optional ByVal StagedMinSteps As Integer = 1, Optional ByVal StagedMinStepsTD As Integer = 1) As Integer Implements cCaseStaticNonlinearStaged.SetResultsSaved
        Return ObjInner.SetResultsSaved(Name, StagedSaveOption, StagedMinSteps, StagedMinStepsTD)
    End Function
    ''' <summary>
    ''' Takes the ten solver-control values in getter order, all by value.
    ''' </summary>
    Private Function cCaseStaticNonlinearStaged_SetSolControlParameters(ByVal Name As String, ByVal MaxTotalSteps As Integer, ByVal MaxFailedSubSteps As Integer, ByVal MaxIterCS As Integer, ByVal MaxIterNR As Integer, ByVal TolConvD As Double, ByVal UseEventStepping As Boolean, ByVal TolEventD As Double, ByVal MaxLineSearchPerIter As Integer, ByVal TolLineSearch As Double, ByVal LineSearchStepFact As Double) As Integer Implements cCaseStaticNonlinearStaged.SetSolControlParameters
        Return ObjInner.SetSolControlParameters(Name, MaxTotalSteps, MaxFailedSubSteps, MaxIterCS, MaxIterNR, TolConvD, UseEventStepping, TolEventD, MaxLineSearchPerIter, TolLineSearch, LineSearchStepFact)
    End Function
    ''' <summary>
    ''' Writes the operations of one stage. Stage and NumberOperations go by value, and the six
    ''' arrays are forwarded unchecked against that count.
    ''' </summary>
    Private Function cCaseStaticNonlinearStaged_SetStageData(ByVal Name As String, ByVal Stage As Integer, ByVal NumberOperations As Integer, ByRef Operation() As Integer, ByRef GroupName() As String, ByRef Age() As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef SF() As Double) As Integer Implements cCaseStaticNonlinearStaged.SetStageData
        Return ObjInner.SetStageData(Name, Stage, NumberOperations, Operation, GroupName, Age, LoadType, LoadName, SF)
    End Function
    ''' <summary>
    ''' Takes the _1 shape, with object type/name pairs and Integer ages. Use the _2 setter when
    ''' ages need fractions.
    ''' </summary>
    Private Function cCaseStaticNonlinearStaged_SetStageData_1(ByVal Name As String, ByVal Stage As Integer, ByVal NumberOperations As Integer, ByRef Operation() As Integer, ByRef ObjectType() As String, ByRef ObjectName() As String, ByRef Age() As Integer, ByRef MyType() As String, ByRef MyName() As String, ByRef SF() As Double) As Integer Implements cCaseStaticNonlinearStaged.SetStageData_1
        Return ObjInner.SetStageData_1(Name, Stage, NumberOperations, Operation, ObjectType, ObjectName, Age, MyType, MyName, SF)
    End Function
    ''' <summary>
    ''' Takes the _2 shape, with Double ages. Apart from that it is identical to the _1 setter.
    ''' </summary>
    Private Function cCaseStaticNonlinearStaged_SetStageData_2(ByVal Name As String, ByVal Stage As Integer, ByVal NumberOperations As Integer, ByRef Operation() As Integer, ByRef ObjectType() As String, ByRef ObjectName() As String, ByRef Age() As Double, ByRef MyType() As String, ByRef MyName() As String, ByRef SF() As Double) As Integer Implements cCaseStaticNonlinearStaged.SetStageData_2
        Return ObjInner.SetStageData_2(Name, Stage, NumberOperations, Operation, ObjectType, ObjectName, Age, MyType, MyName, SF)
    End Function
    ''' <summary>
    ''' Writes the stages from Integer Duration and Comment arrays with count NumberStages.
    ''' </summary>
    Private Function cCaseStaticNonlinearStaged_SetStageDefinitions(ByVal Name As String, ByVal NumberStages As Integer, ByRef Duration() As Integer, ByRef Comment() As String) As Integer Implements cCaseStaticNonlinearStaged.SetStageDefinitions
        Return ObjInner.SetStageDefinitions(Name, NumberStages, Duration, Comment)
    End Function
    ''' <summary>
    ''' Adds the Output and OutputName arrays, in the same position as in GetStageDefinitions_1.
    ''' </summary>
    Private Function cCaseStaticNonlinearStaged_SetStageDefinitions_1(ByVal Name As String, ByVal NumberStages As Integer, ByRef Duration() As Integer, ByRef Output() As Boolean, ByRef OutputName() As String, ByRef Comment() As String) As Integer Implements cCaseStaticNonlinearStaged.SetStageDefinitions_1
        Return ObjInner.SetStageDefinitions_1(Name, NumberStages, Duration, Output, OutputName, Comment)
    End Function
    ''' <summary>
    ''' Takes Double durations. Otherwise it has the same shape as the _1 setter.
    ''' </summary>
    Private Function cCaseStaticNonlinearStaged_SetStageDefinitions_2(ByVal Name As String, ByVal NumberStages As Integer, ByRef Duration() As Double, ByRef Output() As Boolean, ByRef OutputName() As String, ByRef Comment() As String) As Integer Implements cCaseStaticNonlinearStaged.SetStageDefinitions_2
        Return ObjInner.SetStageDefinitions_2(Name, NumberStages, Duration, Output, OutputName, Comment)
    End Function
    ''' <summary>
    ''' Takes the four target-force values in getter order.
    ''' </summary>
    Private Function cCaseStaticNonlinearStaged_SetTargetForceParameters(ByVal Name As String, ByVal TolConvF As Double, ByVal MaxIter As Integer, ByVal AccelFact As Double, ByVal NoStop As Boolean) As Integer Implements cCaseStaticNonlinearStaged.SetTargetForceParameters
        Return ObjInner.SetTargetForceParameters(Name, TolConvF, MaxIter, AccelFact, NoStop)
    End Function
    ''' <summary>
    ''' This is the only member in the file without a Name parameter, so its result is not tied to
    ''' any case. It returns the OperationFlag array with count NumberOperations.
    ''' </summary>
    Private Function cCaseStaticNonlinearStaged_GetValidOperations(ByRef NumberOperations As Integer, ByRef OperationFlag() As Integer) As Integer Implements cCaseStaticNonlinearStaged.GetValidOperations
        Return ObjInner.GetValidOperations(NumberOperations, OperationFlag)
    End Function
End Class
