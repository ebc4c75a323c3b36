''' <summary>
''' Wraps an inner cBDRS_BS5400 object behind the same interface. The check-type and live-load
''' distribution calls forward their arguments unchanged to ObjInner and return its integer result
''' as is. Each of the six sub-object properties builds its wrapper on first read, from what
''' SafeProp yields for the matching inner property plus OAPIVersionNumberGUI, and caches it in its
''' own field. Repeated reads therefore return one shared wrapper per property. All interface
''' members are Private, so callers must hold a cBDRS_BS5400 reference to use them.
''' </summary>
Friend Class wBDRS_BS5400
	Inherits cWrapper(Of cBDRS_BS5400)
	Implements cBDRS_BS5400

	''' <summary>
	''' CheckType is passed ByRef through to the inner call, so whatever the inner object writes
	''' comes back to the caller.
	''' </summary>
	Private Function cBDRS_BS5400_GetCheckType(RequestName As String, ByRef CheckType As Integer) As Integer Implements cBDRS_BS5400.GetCheckType
		Return ObjInner.GetCheckType(RequestName, CheckType)
	End Function

	''' <summary>
	''' RequestName and Item are passed on unchecked. Value is ByRef, so the inner object's output
	''' reaches the caller directly.
	''' </summary>
	Private Function cBDRS_BS5400_GetLiveLoadDistrib(RequestName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_BS5400.GetLiveLoadDistrib
		Return ObjInner.GetLiveLoadDistrib(RequestName, Item, Value)
	End Function

	Private Function cBDRS_BS5400_SetCheckType(RequestName As String, CheckType As Integer) As Integer Implements cBDRS_BS5400.SetCheckType
		Return ObjInner.SetCheckType(RequestName, CheckType)
	End Function

	''' <summary>
	''' No validation happens at this layer; the inner object's integer result is the caller's only
	''' feedback.
	''' </summary>
	Private Function cBDRS_BS5400_SetLiveLoadDistrib(RequestName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_BS5400.SetLiveLoadDistrib
		Return ObjInner.SetLiveLoadDistrib(RequestName, Item, Value)
	End Function

	Private m_PrecastCompFlexure As wBDRS_BS5400_PCCompFlex
	Private ReadOnly Property cBDRS_BS5400_PrecastCompFlexure() As cBDRS_BS5400_PCCompFlex Implements cBDRS_BS5400.PrecastCompFlexure
		Get
			' The field starts as Nothing, so only the first read builds the wrapper; no code here
			' clears the field afterwards.
			If m_PrecastCompFlexure Is Nothing Then
				m_PrecastCompFlexure = New wBDRS_BS5400_PCCompFlex(SafeProp(Function(t As cBDRS_BS5400) t.PrecastCompFlexure), OAPIVersionNumberGUI)
			End If
			Return m_PrecastCompFlexure
		End Get
	End Property

	Private m_PrecastCompShear As wBDRS_BS5400_PCCompShr
	Private ReadOnly Property cBDRS_BS5400_PrecastCompShear() As cBDRS_BS5400_PCCompShr Implements cBDRS_BS5400.PrecastCompShear
		Get
			If m_PrecastCompShear Is Nothing Then
				m_PrecastCompShear = New wBDRS_BS5400_PCCompShr(SafeProp(Function(t As cBDRS_BS5400) t.PrecastCompShear), OAPIVersionNumberGUI)
			End If
			Return m_PrecastCompShear
		End Get
	End Property

	Private m_PrecastCompStress As wBDRS_BS5400_PCCompStr
	Private ReadOnly Property cBDRS_BS5400_PrecastCompStress() As cBDRS_BS5400_PCCompStr Implements cBDRS_BS5400.PrecastCompStress
		Get
			If m_PrecastCompStress Is Nothing Then
				m_PrecastCompStress = New wBDRS_BS5400_PCCompStr(SafeProp(Function(t As cBDRS_BS5400) t.PrecastCompStress), OAPIVersionNumberGUI)
			End If
			Return m_PrecastCompStress
		End Get
	End Property

	Private m_SteelICompConstruct As wBDRS_BS5400_SICompCnstr
	Private ReadOnly Property cBDRS_BS5400_SteelICompConstruct() As cBDRS_BS5400_SICompCnstr Implements cBDRS_BS5400.SteelICompConstruct
		Get
			If m_SteelICompConstruct Is Nothing Then
				m_SteelICompConstruct = New wBDRS_BS5400_SICompCnstr(SafeProp(Function(t As cBDRS_BS5400) t.SteelICompConstruct), OAPIVersionNumberGUI)
			End If
			Return m_SteelICompConstruct
		End Get
	End Property

	''' <summary>
	''' This property uses its own cache field, separate from the one behind SteelICompConstruct, so
	''' the two never hand out the same wrapper instance.
	''' </summary>
	Private m_SteelICompConstructNonStgd As wBDRS_BS5400_SICompCnstNS
	Private ReadOnly Property cBDRS_BS5400_SteelICompConstructNonStgd() As cBDRS_BS5400_SICompCnstNS Implements cBDRS_BS5400.SteelICompConstructNonStgd
		Get
			If m_SteelICompConstructNonStgd Is Nothing Then
				m_SteelICompConstructNonStgd = New wBDRS_BS5400_SICompCnstNS(SafeProp(Function(t As cBDRS_BS5400) t.SteelICompConstructNonStgd), OAPIVersionNumberGUI)
			End If
			Return m_SteelICompConstructNonStgd
		End Get
	End Property

	Private m_SteelICompService As wBDRS_BS5400_SICompServ
	Private ReadOnly Property cBDRS_BS5400_SteelICompService() As cBDRS_BS5400_SICompServ Implements cBDRS_BS5400.SteelICompService
		Get
			If m_SteelICompService Is Nothing Then
				m_SteelICompService = New wBDRS_BS5400_SICompServ(SafeProp(Function(t As cBDRS_BS5400) t.SteelICompService), OAPIVersionNumberGUI)
			End If
			Return m_SteelICompService
		End Get
	End Property

	Private m_SteelICompStrength As wBDRS_BS5400_SICompStr
	Private ReadOnly Property cBDRS_BS5400_SteelICompStrength() As cBDRS_BS5400_SICompStr Implements cBDRS_BS5400.SteelICompStrength
		Get
			If m_SteelICompStrength Is Nothing Then
				m_SteelICompStrength = New wBDRS_BS5400_SICompStr(SafeProp(Function(t As cBDRS_BS5400) t.SteelICompStrength), OAPIVersionNumberGUI)
			End If
			Return m_SteelICompStrength
		End Get
	End Property


	''' <summary>
	''' objInner is typed as Object and goes with the version straight to the cWrapper base
	''' constructor.
	''' </summary>
	Public Sub New(objInner As Object, version As Double)
		MyBase.New(objInner, version)
	End Sub

End Class
