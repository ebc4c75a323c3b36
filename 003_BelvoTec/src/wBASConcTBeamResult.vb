' Exposes cBASConcTBeamResult by forwarding its two result calls to the inner object and by
' supplying a cached cBASConcTBeam wrapper for the related object. The first read of that property
' builds the wrapper, and every later read returns the same instance. Each result call returns the
' inner Integer unchanged, and its results come back through ByRef counts and arrays.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices
Friend Class wBASConcTBeamResult
	Inherits cWrapper(Of cBASConcTBeamResult)
	Implements cBASConcTBeamResult
	
	''' <summary>
	''' Holds the lazily built wrapper. It stays Nothing until the property is first read.
	''' </summary>
	Private m_BASConcTBeam As wBASConcTBeam
	Private ReadOnly Property cBASConcTBeamResult_BASConcTBeam As cBASConcTBeam Implements cBASConcTBeamResult.BASConcTBeam
		Get
			If m_BASConcTBeam Is Nothing Then
				' The related object comes from SafeProp applied to t.BASConcTBeam, and the
				' version passed is this wrapper's OAPIVersionNumberGUI.
				m_BASConcTBeam = New wBASConcTBeam(Me.SafeProp(Of cBASConcTBeam)(Function(t) t.BASConcTBeam), Me.OAPIVersionNumberGUI)
			End If
			Return m_BASConcTBeam
		End Get
	End Property
	
	''' <summary>
	''' The Boolean flags and ResponseType are by-value inputs. NumberResults and the nine arrays
	''' carry the results back.
	''' </summary>
	Private Function cBASConcTBeamResult_BridgeSuperCutForcesGirder(Name As String, CutIndex As Integer, GirderIndex As Integer, ResultF1 As Boolean, ResultF2 As Boolean, ResultF3 As Boolean, ResultM1 As Boolean, ResultM2 As Boolean, ResultM3 As Boolean, ResponseType As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cBASConcTBeamResult.BridgeSuperCutForcesGirder
		cBASConcTBeamResult_BridgeSuperCutForcesGirder = Me.ObjInner.BridgeSuperCutForcesGirder(Name,CutIndex,GirderIndex, _
			ResultF1,ResultF2,ResultF3,ResultM1,ResultM2,ResultM3,ResponseType,NumberResults,LoadCase,StepType,StepNum,F1, _
			F2,F3,M1,M2,M3)
	End Function
	
	Private Function cBASConcTBeamResult_BridgeSuperCutLongitStressGirder(Name As String, CutIndex As Integer, GirderIndex As Integer, StressAveraging As Double, PointIndex As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Stress() As Double) As Integer Implements cBASConcTBeamResult.BridgeSuperCutLongitStressGirder
		cBASConcTBeamResult_BridgeSuperCutLongitStressGirder = Me.ObjInner.BridgeSuperCutLongitStressGirder(Name,CutIndex,GirderIndex,StressAveraging,PointIndex,NumberResults,LoadCase,StepType,StepNum,Stress)
	End Function
	
	Public Sub New(objInner As Object, version As Double)
		MyBase.New(objInner, version)
	End Sub
	
End Class
