' Exposes cBASConcSolidResult by forwarding both result queries to the inner object and by
' supplying a wrapped cBASConcSolid for the related object. That wrapper is built on the first
' read of the property and cached, so later reads return the same instance. The result calls pass
' their arguments straight through and return the inner Integer unchanged.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices
Friend Class wBASConcSolidResult
	Inherits cWrapper(Of cBASConcSolidResult)
	Implements cBASConcSolidResult
	
	''' <summary>
	''' Starts as Nothing, is filled on the first read of the property, and is never reset in this
	''' class.
	''' </summary>
	Private m_BASConcSolid As wBASConcSolid
	Private ReadOnly Property cBASConcSolidResult_BASConcSolid As cBASConcSolid Implements cBASConcSolidResult.BASConcSolid
		Get
			If m_BASConcSolid Is Nothing Then
				' Builds the wrapper from whatever SafeProp yields for t.BASConcSolid, and passes
				' on this wrapper's OAPIVersionNumberGUI as the version.
				m_BASConcSolid = New wBASConcSolid(Me.SafeProp(Of cBASConcSolid)(Function(t) t.BASConcSolid), Me.OAPIVersionNumberGUI)
			End If
			Return m_BASConcSolid
		End Get
	End Property
	
	''' <summary>
	''' The six Boolean flags and ResponseType are inputs passed by value. NumberResults and the
	''' nine result arrays are ByRef, so what the inner call writes reaches the caller.
	''' </summary>
	Private Function cBASConcSolidResult_BridgeSuperCutForcesGirder(Name As String, CutIndex As Integer, GirderIndex As Integer, ResultF1 As Boolean, ResultF2 As Boolean, ResultF3 As Boolean, ResultM1 As Boolean, ResultM2 As Boolean, ResultM3 As Boolean, ResponseType As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cBASConcSolidResult.BridgeSuperCutForcesGirder
		cBASConcSolidResult_BridgeSuperCutForcesGirder = Me.ObjInner.BridgeSuperCutForcesGirder(Name,CutIndex,GirderIndex, _
			ResultF1,ResultF2,ResultF3,ResultM1,ResultM2,ResultM3,ResponseType,NumberResults,LoadCase,StepType,StepNum,F1, _
			F2,F3,M1,M2,M3)
	End Function
	
	''' <summary>
	''' StressAveraging and PointIndex go in by value. NumberResults, LoadCase, StepType, StepNum
	''' and Stress come back.
	''' </summary>
	Private Function cBASConcSolidResult_BridgeSuperCutLongitStressGirder(Name As String, CutIndex As Integer, GirderIndex As Integer, StressAveraging As Double, PointIndex As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Stress() As Double) As Integer Implements cBASConcSolidResult.BridgeSuperCutLongitStressGirder
		cBASConcSolidResult_BridgeSuperCutLongitStressGirder = Me.ObjInner.BridgeSuperCutLongitStressGirder(Name,CutIndex,GirderIndex,StressAveraging,PointIndex,NumberResults,LoadCase,StepType,StepNum,Stress)
	End Function
	
	Public Sub New(objInner As Object, version As Double)
		MyBase.New(objInner, version)
	End Sub
	
End Class
