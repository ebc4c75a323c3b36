''' <summary>
''' Wraps an inner cBDRS_AASHTO_STD_2002 object and implements the same interface, so callers
''' holding the interface reach the inner object through this class. Each sub-object property builds
''' its own wrapper on first read and caches it in a private field. The wrapper is built from what
''' SafeProp yields for the matching inner property, plus OAPIVersionNumberGUI. The check-type
''' getter and setter pass straight through to ObjInner. Every interface member is Private, so it
''' can be reached only through a cBDRS_AASHTO_STD_2002 reference.
''' </summary>
Friend Class wBDRS_AASHTO_STD_2002
	Inherits cWrapper(Of cBDRS_AASHTO_STD_2002)
	Implements cBDRS_AASHTO_STD_2002

	Private m_ConcBoxFlexure As wBDRS_AA_S_02_CBoxFlex
	Private ReadOnly Property cBDRS_AASHTO_STD_2002_ConcBoxFlexure() As cBDRS_AA_S_02_CBoxFlex Implements cBDRS_AASHTO_STD_2002.ConcBoxFlexure
		Get
			' Nothing marks the not-yet-built state, and the field is never reset here, so later
			' reads return this same wrapper.
			If m_ConcBoxFlexure Is Nothing Then
				m_ConcBoxFlexure = New wBDRS_AA_S_02_CBoxFlex(SafeProp(Function(t As cBDRS_AASHTO_STD_2002) t.ConcBoxFlexure), OAPIVersionNumberGUI)
			End If
			Return m_ConcBoxFlexure
		End Get
	End Property

	Private m_ConcBoxPrincipal As wBDRS_AA_S_02_CBoxPrin
	Private ReadOnly Property cBDRS_AASHTO_STD_2002_ConcBoxPrincipal() As cBDRS_AA_S_02_CBoxPrin Implements cBDRS_AASHTO_STD_2002.ConcBoxPrincipal
		Get
			If m_ConcBoxPrincipal Is Nothing Then
				m_ConcBoxPrincipal = New wBDRS_AA_S_02_CBoxPrin(SafeProp(Function(t As cBDRS_AASHTO_STD_2002) t.ConcBoxPrincipal), OAPIVersionNumberGUI)
			End If
			Return m_ConcBoxPrincipal
		End Get
	End Property

	Private m_ConcBoxShear As wBDRS_AA_S_02_CBoxShear
	Private ReadOnly Property cBDRS_AASHTO_STD_2002_ConcBoxShear() As cBDRS_AA_S_02_CBoxShear Implements cBDRS_AASHTO_STD_2002.ConcBoxShear
		Get
			If m_ConcBoxShear Is Nothing Then
				m_ConcBoxShear = New wBDRS_AA_S_02_CBoxShear(SafeProp(Function(t As cBDRS_AASHTO_STD_2002) t.ConcBoxShear), OAPIVersionNumberGUI)
			End If
			Return m_ConcBoxShear
		End Get
	End Property

	Private m_ConcBoxStress As wBDRS_AA_S_02_CBoxStress
	Private ReadOnly Property cBDRS_AASHTO_STD_2002_ConcBoxStress() As cBDRS_AA_S_02_CBoxStress Implements cBDRS_AASHTO_STD_2002.ConcBoxStress
		Get
			If m_ConcBoxStress Is Nothing Then
				m_ConcBoxStress = New wBDRS_AA_S_02_CBoxStress(SafeProp(Function(t As cBDRS_AASHTO_STD_2002) t.ConcBoxStress), OAPIVersionNumberGUI)
			End If
			Return m_ConcBoxStress
		End Get
	End Property

	''' <summary>
	''' CheckType is ByRef in this signature and in the inner call, so the value the inner object
	''' writes reaches the caller along with the integer result.
	''' </summary>
	Private Function cBDRS_AASHTO_STD_2002_GetCheckType(RequestName As String, ByRef CheckType As Integer) As Integer Implements cBDRS_AASHTO_STD_2002.GetCheckType
		Return ObjInner.GetCheckType(RequestName, CheckType)
	End Function

	Private Function cBDRS_AASHTO_STD_2002_SetCheckType(RequestName As String, CheckType As Integer) As Integer Implements cBDRS_AASHTO_STD_2002.SetCheckType
		Return ObjInner.SetCheckType(RequestName, CheckType)
	End Function


	''' <summary>
	''' The version goes only to the base constructor; this class keeps no copy of it.
	''' </summary>
	Public Sub New(objInner As Object, version As Double)
		MyBase.New(objInner, version)
	End Sub

End Class
